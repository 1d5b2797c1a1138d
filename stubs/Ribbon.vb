' Stand-in for the VSTO runtime's ribbon (Microsoft.Office.Tools.Ribbon) and add-in base
' (Microsoft.Office.Tools.AddInBase), which these machines lack. The host (the example program
' or a test) builds the ribbon through these classes, raises Startup, Load, Click and
' SelectionChanged with the Perform/On members, and shows the controls itself.
Imports System.ComponentModel
Imports System.Drawing

Namespace Microsoft.Office.Core
    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum
End Namespace

Namespace Microsoft.Office.Tools

    ''' <summary>An Office add-in: the host raises Startup and Shutdown and asks it for its ribbons.</summary>
    Public MustInherit Class AddInBase
        Inherits Component
        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Public Overridable Function CreateRibbonObjects() As Ribbon.RibbonBase()
            Return New Ribbon.RibbonBase() {}
        End Function

        Public Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Public Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Makes the factories an add-in's generated code asks for.</summary>
    Public Class Factory
        Public Function GetRibbonFactory() As Ribbon.RibbonFactory
            Return New Ribbon.RibbonFactory
        End Function
    End Class
End Namespace

Namespace Microsoft.Office.Tools.Ribbon

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
        Public ReadOnly Property Control As RibbonControl

        Public Sub New(control As RibbonControl)
            Me.Control = control
        End Sub
    End Class

    Public Class RibbonFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab
        End Function
        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup
        End Function
        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton
        End Function
        Public Function CreateRibbonSplitButton() As RibbonSplitButton
            Return New RibbonSplitButton
        End Function
        Public Function CreateRibbonDropDown() As RibbonDropDown
            Return New RibbonDropDown
        End Function
        Public Function CreateRibbonDropDownItem() As RibbonDropDownItem
            Return New RibbonDropDownItem
        End Function
        Public Function CreateRibbonLabel() As RibbonLabel
            Return New RibbonLabel
        End Function
        Public Function CreateRibbonSeparator() As RibbonSeparator
            Return New RibbonSeparator
        End Function
    End Class

    ''' <summary>What every ribbon part has; the host reads it to show the part.</summary>
    Public MustInherit Class RibbonComponent
        Public Property Name As String
        Public Property Label As String
        Public Property KeyTip As String
        Public Property Tag As Object
        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(Optional performLayout As Boolean = True)
        End Sub
        Public Sub PerformLayout()
        End Sub
    End Class

    Public MustInherit Class RibbonControl
        Inherits RibbonComponent
        Public Property Enabled As Boolean = True
        Public Property Image As Image
        Public Property ShowImage As Boolean
        Public Property ScreenTip As String
        Public Property ControlSize As Core.RibbonControlSize
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonButton
        Inherits RibbonControl
        Public Event Click(sender As Object, e As RibbonControlEventArgs)

        ''' <summary>
        ''' Click is raised here even when Enabled is False, whereas Office sends no clicks to a
        ''' disabled ribbon button.
        ''' </summary>
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonSplitButton
        Inherits RibbonButton
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonDropDownItem
        Inherits RibbonControl
    End Class

    Public Class RibbonDropDown
        Inherits RibbonControl
        Public ReadOnly Property Items As New List(Of RibbonDropDownItem)
        Public Property SelectedItemIndex As Integer
        Public Event SelectionChanged(sender As Object, e As RibbonControlEventArgs)

        ''' <summary>The user picks an item.</summary>
        Public Sub PerformSelect(index As Integer)
            ' The index is taken without any check against Items or Enabled, and SelectionChanged
            ' is raised even for a disabled drop-down, which a user in Office could not change.
            SelectedItemIndex = index
            RaiseEvent SelectionChanged(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonLabel
        Inherits RibbonControl
    End Class

    Public Class RibbonSeparator
        Inherits RibbonControl
    End Class

    ''' <summary>A ribbon: its tabs, made with its factory; the host raises Load.</summary>
    Public Class RibbonBase
        Inherits Component
        Public ReadOnly Property Factory As RibbonFactory
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public Property Name As String
        Public Property RibbonType As String
        Public Event Load(sender As Object, e As RibbonUIEventArgs)

        Public Sub New(factory As RibbonFactory)
            Me.Factory = factory
        End Sub

        Public Sub OnLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs)
        End Sub

        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(Optional performLayout As Boolean = True)
        End Sub
    End Class

    ''' <summary>The ribbons an add-in has made, by type.</summary>
    Public Class RibbonCollectionBase
        Private ReadOnly Ribbons As IEnumerable(Of RibbonBase)

        Public Sub New(ribbons As IEnumerable(Of RibbonBase))
            Me.Ribbons = ribbons
        End Sub

        Protected Function GetRibbon(Of T As RibbonBase)() As T
            Return Ribbons.OfType(Of T)().FirstOrDefault()
        End Function
    End Class
End Namespace
