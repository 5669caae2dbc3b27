Imports System
Imports NationalInstruments
Imports NationalInstruments.UI
Imports NationalInstruments.UI.WindowsForms
Imports System.Array
Imports System.Math
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Threading.Thread

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

#Region "Control Declaration"

#Region "Output Control"

#End Region

#End Region

End Class
