Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Web.Services
