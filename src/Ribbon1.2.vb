Imports Microsoft.Office.Tools.Ribbon
Public Class Ribbon1

    ''' <summary>
    ''' Empty: the ribbon does no setup when it loads.
    ''' </summary>
    Private Sub Ribbon1_Load(ByVal sender As System.Object, ByVal e As RibbonUIEventArgs) Handles MyBase.Load

    End Sub
End Class
