'The add-in's generated half: what the VSTO runtime's designer writes beside ThisAddIn.vb.
Partial Public Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    Friend WithEvents Application As Microsoft.Office.Interop.Excel.Application

    ''' <summary>
    ''' Excel (the host) creates the add-in with its Application object.
    ''' </summary>
    Public Sub New(ByVal application As Microsoft.Office.Interop.Excel.Application)
        Me.Application = application
        Globals.ThisAddIn = Me
    End Sub

    Public Overrides Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
        Dim ribbons As Microsoft.Office.Tools.Ribbon.RibbonBase() = {New Ribbon1()}
        Globals.Ribbons = New ThisRibbonCollection(ribbons)
        Return ribbons
    End Function
End Class

Friend NotInheritable Class Globals
    Friend Shared ThisAddIn As ThisAddIn
    Friend Shared ReadOnly Factory As New Microsoft.Office.Tools.Factory
    Friend Shared Ribbons As ThisRibbonCollection
End Class

Partial Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    Friend Sub New(ByVal ribbons As IEnumerable(Of Microsoft.Office.Tools.Ribbon.RibbonBase))
        MyBase.New(ribbons)
    End Sub
End Class
