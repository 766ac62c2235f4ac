Option Strict Off
Option Explicit On

Imports System.ServiceModel
