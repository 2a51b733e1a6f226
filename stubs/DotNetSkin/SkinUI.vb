' Stand-in for the skinning component (DotNetSkin.SkinUI), which can't be had here: a plain
' Component that holds the settings the wizard's designer sets and paints nothing.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms

Public Class SkinUI
    Inherits Component

    Public Property Active As Boolean
    Public Property Button As Boolean
    Public Property Caption As Boolean
    Public Property CheckBox As Boolean
    Public Property ComboBox As Boolean
    Public Property ContextMenu As Boolean
    Public Property DisableTag As Integer
    Public Property Edit As Boolean
    Public Property GroupBox As Boolean
    Public Property ImageList As ImageList
    Public Property MaiMenu As Boolean
    Public Property Panel As Boolean
    Public Property Progress As Boolean
    Public Property RadioButton As Boolean
    Public Property ScrollBar As Boolean
    Public Property SkinFile As String
    Public Property SkinSteam As Stream
    Public Property Spin As Boolean
    Public Property StatusBar As Boolean
    Public Property SystemMenu As Boolean
    Public Property TabControl As Boolean
    Public Property Text As String
    Public Property ToolBar As Boolean
    Public Property TrackBar As Boolean
End Class
