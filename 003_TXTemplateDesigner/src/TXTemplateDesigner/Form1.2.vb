Imports System.ComponentModel
Imports Crownwood.Magic.Menus
Imports Crownwood.Magic.Common
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports TXTextControl
Imports txTemplateDesigner.FieldProducer
Imports ScrollBars = TXTextControl.ScrollBars
Imports System.Data.SqlClient

Namespace TXTemplateDesigner
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


End Class
End Namespace
