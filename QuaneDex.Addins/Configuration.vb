' Public configuration object deriving from RiskBase that holds a layout string.
Imports QuaneDex
Imports System.Data.SqlClient

Public Class Configuration
    Inherits RiskBase


    Public Layout As String

#Region "ctor"
    Public Sub New()
    End Sub

#End Region


End Class
