Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
