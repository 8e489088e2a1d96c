' Declares the state this form class keeps: an options object, a cancel-draw flag, a file path and
' area image, loading and updating flags, a node index, a label-drawing flag, a scale setting, and
' edit-type and mode strings.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports System.Math
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_EditData
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Options As TTAMdataCls_00.cls_Options

    Private CancelDraw As Boolean

    Private txtFilePath As String
    Public AreaImage As Drawing.Image

    Public Updating As Boolean
    Public NodeIndex As Integer
    Public Loading As Boolean
    Public DrawLabels As Boolean
    ''' <summary>
    ''' Dim at class level makes a private field, so unlike the public fields around it,
    ''' SettingScale is reachable only inside this class.
    ''' </summary>
    Dim SettingScale As Integer
    Public EditType As String
    Public Mode As String

End Class
