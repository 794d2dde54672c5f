Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display

Partial Public Class McSlicerView
    Inherits QuavoFen.IQL.Application.McDocumentViewTemplate

#Region " Windows Form Designer generated code "

#End Region


End Class
