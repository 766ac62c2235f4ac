Option Strict Off
Option Explicit On

Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Spire.Pdf
Imports System.Resources

Imports itextsharp
Imports itextsharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports Spire.Pdf.Graphics
