' The example program: it does Excel's part and no more. It creates the Excel stand-in, loads the
' RoadWorks add-in, raises Startup, creates the add-in's ribbon and raises its Load, then shows the
' ribbon tab in a window and raises Click/SelectionChanged when the user acts.
Module Program
    ''' <summary>Pairs of a shown control and the ribbon part behind it, kept current after every act.</summary>
    Private ReadOnly Shown As New List(Of KeyValuePair(Of Control, RibbonControl))
    ''' <summary>
    ''' Each group box paired with its ribbon group, so that Sync can retitle a group whose label
    ''' changes after load.
    ''' </summary>
    Private ReadOnly Groups As New List(Of KeyValuePair(Of GroupBox, RibbonGroup))

    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        ' The add-in gets a new Application with no workbook open, so ActiveWorkbook stays Nothing
        ' until something opens or copies a workbook.
        Dim addIn As New RoadWorks.ThisAddIn(New Microsoft.Office.Interop.Excel.Application)
        addIn.OnStartup()
        Dim window As New Form With {.Text = "Excel - RoadWorks", .Width = 1000, .Height = 420}
        Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
        For Each ribbon In addIn.CreateRibbonObjects()
            ' Startup has already run and Load runs before the tabs are read, so the laid-out
            ' labels and items are the ones Load left.
            ribbon.OnLoad()
            For Each ribbonTab In ribbon.Tabs
                Dim page As New TabPage(ribbonTab.Label)
                Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
                For Each group In ribbonTab.Groups
                    Dim box As New GroupBox With {.Text = group.Label, .AutoSize = True}
                    Dim flow As New FlowLayoutPanel With {.AutoSize = True, .Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .Height = 150, .WrapContents = True}
                    For Each item In group.Items
                        ' Show also registers the control in Shown (all but separators), which is
                        ' what Sync walks.
                        flow.Controls.Add(Show(item))
                    Next
                    box.Controls.Add(flow)
                    Groups.Add(New KeyValuePair(Of GroupBox, RibbonGroup)(box, group))
                    bar.Controls.Add(box)
                Next
                page.Controls.Add(bar)
                tabs.TabPages.Add(page)
            Next
        Next
        window.Controls.Add(tabs)
        ' Shutdown is raised only from the window's close; Application.Run returns after that.
        AddHandler window.FormClosed, Sub() addIn.OnShutdown()
        ' Show leaves button text, combo lists and Enabled unset, so one Sync is needed before the
        ' window appears.
        Sync()
        Application.Run(window)
    End Sub

    ''' <summary>A WinForms control for one ribbon part.</summary>
    Private Function Show(item As RibbonControl) As Control
        Dim shownControl As Control
        ' A split button is a main button plus an arrow that opens a menu of its items. Only the
        ' main button is registered for Sync.
        If TypeOf item Is RibbonSplitButton Then
            Dim split = CType(item, RibbonSplitButton)
            Dim menu As New ContextMenuStrip
            ' Items are expected to be RibbonButtons; the typed For Each throws
            ' InvalidCastException on any other kind.
            For Each subItem As RibbonButton In split.Items
                Dim entry = menu.Items.Add(subItem.Label)
                AddHandler entry.Click, Sub() Act(AddressOf subItem.PerformClick)
                ' Menu entries are not in Shown. Each entry reads its button's Enabled when the
                ' menu opens, so it is current at that moment.
                AddHandler menu.Opening, Sub() entry.Enabled = subItem.Enabled
            Next
            Dim button As New Button With {.AutoSize = True}
            AddHandler button.Click, Sub() Act(AddressOf split.PerformClick)
            Dim arrow As New Button With {.Text = "▼", .Width = 24}
            AddHandler arrow.Click, Sub() menu.Show(arrow, 0, arrow.Height)
            ' The arrow follows the main button, whose Enabled Sync sets from the split button as
            ' a whole.
            AddHandler button.EnabledChanged, Sub() arrow.Enabled = button.Enabled
            Dim panel As New FlowLayoutPanel With {.AutoSize = True, .Margin = Padding.Empty}
            panel.Controls.AddRange({button, arrow})
            ' Sync writes the split button's Label and Enabled into the main button; the panel
            ' returned here only does layout.
            Shown.Add(New KeyValuePair(Of Control, RibbonControl)(button, item))
            Return panel
        ElseIf TypeOf item Is RibbonButton Then
            Dim button As New Button With {.AutoSize = True}
            AddHandler button.Click, Sub() Act(AddressOf CType(item, RibbonButton).PerformClick)
            shownControl = button
        ElseIf TypeOf item Is RibbonDropDown Then
            Dim dropDown = CType(item, RibbonDropDown)
            Dim combo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 160}
            ' SelectionChangeCommitted fires on the user's choice but not when Sync sets
            ' SelectedIndex, so a Sync never raises a select of its own.
            AddHandler combo.SelectionChangeCommitted, Sub() Act(Sub() dropDown.PerformSelect(combo.SelectedIndex))
            Dim panel As New FlowLayoutPanel With {.AutoSize = True, .Margin = Padding.Empty}
            panel.Controls.AddRange({New Label With {.Text = dropDown.Label, .AutoSize = True}, combo})
            ' The combo itself is registered, not its panel; Sync recognises it by type and
            ' refills its items. The Label beside it keeps the text it has here.
            Shown.Add(New KeyValuePair(Of Control, RibbonControl)(combo, item))
            Return panel
        ElseIf TypeOf item Is RibbonSeparator Then
            ' A separator has no state to keep current, so it returns before any registration.
            Return New Label With {.BorderStyle = BorderStyle.Fixed3D, .Width = 150, .Height = 2}
        Else
            ' Any other part shows as a label whose text and enabled state Sync keeps current.
            shownControl = New Label With {.AutoSize = True}
        End If
        Shown.Add(New KeyValuePair(Of Control, RibbonControl)(shownControl, item))
        Return shownControl
    End Function

    ''' <summary>Runs what the user asked, then shows the ribbon as it now stands.</summary>
    Private Sub Act(action As Action)
        ' An exception from the add-in is shown in full instead of ending Application.Run. Sync
        ' still runs afterwards, so whatever changed before the throw is shown.
        Try
            action()
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "RoadWorks")
        End Try
        Sync()
    End Sub

    ''' <summary>
    ''' Copies the ribbon's current state into every registered control. It runs once before Run and
    ''' after every act, because a handler may change the Label, Enabled or items of any part, not
    ''' just its own.
    ''' </summary>
    Private Sub Sync()
        For Each pair In Shown
            pair.Key.Enabled = pair.Value.Enabled
            Dim combo = TryCast(pair.Key, ComboBox)
            If combo Is Nothing Then
                ' Buttons and labels take the ribbon label as their text; combos are handled in
                ' the other branch.
                pair.Key.Text = pair.Value.Label
            Else
                Dim dropDown = CType(pair.Value, RibbonDropDown)
                Dim labels = dropDown.Items.Select(Function(i) i.Label).ToArray()
                ' Items are replaced only when the labels differ. For example, {"K0","K1"} against
                ' the same two labels leaves the list alone, so the selection is not reset on
                ' every act.
                If Not labels.SequenceEqual(combo.Items.Cast(Of String)()) Then
                    combo.Items.Clear()
                    combo.Items.AddRange(labels)
                End If
                ' An index past the list, e.g. 3 with two items, leaves the selection as it was
                ' (or empty after a refill), and -1 clears it.
                If dropDown.SelectedItemIndex < combo.Items.Count Then combo.SelectedIndex = dropDown.SelectedItemIndex
            End If
        Next
        ' Group labels change too (控制点设置 takes the project's name).
        For Each pair In Groups
            pair.Key.Text = pair.Value.Label
        Next
    End Sub
End Module
