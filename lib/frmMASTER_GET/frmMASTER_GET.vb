''' <summary>
''' The suite's master lookup window. MT0312 hands it the connection and, from version 2.0.0.0 of
''' the window on, the sort orders of options 999/101 to 114.
''' </summary>
Public Class mfrmMASTER_GET
    Inherits Form

    Public mcnnMate As OracleConnection
    Public mobjCmn As mclsCommDB
    Public intDispSort_03 As Integer
    Public intDispSort_07 As Integer
    Public intDispSort_06 As Integer
    Public intDispSort_05 As Integer
    Public intDispSort_08 As Integer
    Public intDispSort_09 As Integer
    Public intDispSort_14 As Integer
    Public intDispSort_22 As Integer
    Public intDispSort_23 As Integer
    Public intDispSort_1308 As Integer
    Public intDispSort_1306 As Integer
    Public intDispSort_1303 As Integer
    Public intDispSort_10 As Integer
    Public intDispSort_04 As Integer
End Class
