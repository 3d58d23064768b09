Imports LibLorbeto

''' <summary>
''' Tab control to be used in the SJControls library
''' </summary>
''' <remarks>
''' Allows the creation of tabs at design time (initial) or at runtime.
''' Key properties:
''' TabCount - Get/Set the number of Tabs. (Set at runtime to create new tabs with default
'''   titles or set in the properties windows to resize the number of available tabs.
'''   I.e. 4 created tabs can be reduced to 2 and back to 4
'''   Note: May upset changing the number of tabs at runtime in code as
'''   the structure changes.
'''   Note: Modifying tab collections at runtime through the designer may not add
'''   buttons (titles) to complicate matters.
''' AddPanel - Adds a new panel plus button when called to create another tab. 
'''   I.e. to add a new tab and make available for accepting components
''' Initial Setup:
''' Create a Tab Control component on a Form (Form_Load) or Panel (UserControl_Load)
''' To Add Components:
''' Set the component Parent to be the control (with the correct index)
''' I.e. SomeOtherComponent.Parent = TabControl1.colPanels(n).Panel
''' </remarks>
Public Class SJTabControl

    ''' <summary>Number of tabs to create</summary>
    Private mvarTabCount As Integer = 1
    ''' <summary>Returns the selected tab (starting with zero)</summary>
    Private mvarSelectedTab As Integer = 0

    ''' <summary>Collection of tab panels</summary>
    Private colPanels As New clsCollection(Of Panel)
    ''' <summary>Collection of tab buttons</summary>
    Private colButtons As New clsCollection(Of Button)

    ''' <summary>The number of tabs to create, changing the number on the fly will insert/remove tabs up to this number</summary>
    ''' <param name="value">The new number of tabs</param>
    ''' <remarks>Note must be the same as the colPanels and colButtons counts</remarks>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TabCount() As Integer
        Get
            Return mvarTabCount
        End Get
        Set(ByVal value As Integer)
            ' A count of zero is ignored and leaves the tabs unchanged.
            If value = 0 Then Exit Property
            If value = mvarTabCount Then Exit Property
            'If the value is different path
            ChangeTabCount(value)
        End Set
    End Property


    ''' <summary>Add or remove tabs on the fly, or by setting in the property window as required</summary>
    ''' <param name="NewCount">The new number of tabs</param>
    ''' <remarks>Old titles will be lost</remarks>
    Private Sub ChangeTabCount(ByVal NewCount As Integer)
        Try
            ' Shrinking drops items from the end of both collections and moves the selection onto
            ' the last remaining tab. Example: 4 tabs with tab 3 selected, new count 2, selection
            ' becomes 1.
            If NewCount < mvarTabCount Then
                'Removing a control
                For Each cB As Button In colButtons
                    If CInt(cB.Tag) >= NewCount Then cB.Dispose()
                Next
                For Each cP As Panel In colPanels
                    If CInt(cP.Tag) >= NewCount Then cP.Dispose()
                Next
                Do While colButtons.Count > NewCount
                    colButtons.Remove(colButtons.Count)
                Loop
                Do While colPanels.Count > NewCount
                    colPanels.Remove(colPanels.Count)
                Loop
                If mvarSelectedTab >= NewCount Then mvarSelectedTab = NewCount - 1
            ElseIf NewCount > mvarTabCount Then
                'Adding controls
                For i = 1 To NewCount - mvarTabCount
                    ' Titles are numbered from 1 within this call, so growing from 2 to 4 adds
                    ' "New Tab 1" and "New Tab 2".
                    AddPanel("New Tab " & i)
                Next
            End If
            'Set the tab count
            mvarTabCount = NewCount
        Catch ex As Exception
            'Trace Log
        End Try
    End Sub

    ''' <summary>On load defines the original controls in the collection</summary>
    ''' <param name="sender">Calling object - not used</param>
    ''' <param name="e">Empty argument - not used</param>
    ''' <remarks>Uses mvarPanelCount to determine number of tabs to create</remarks>
    Private Sub SJTabControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' The designer's button and panel are tab 0. Tag holds the index that ties a button to
            ' its panel.
            If colPanels.Count > 0 Then Exit Sub
            cmdTab.Tag = "0"
            PanelTab.Tag = "0"
            colPanels.Add(PanelTab, "", Nothing, Nothing)
            colButtons.Add(cmdTab, "", Nothing, Nothing)
        Catch ex As Exception
            'Trace Log
        End Try
    End Sub

    ''' <summary>Add a tab and Panel to the control</summary>
    ''' <remarks></remarks>
    Public Sub AddPanel(ByVal Title As String)
        Try
            If colPanels.Count = 0 Then SJTabControl_Load(Me, EventArgs.Empty)
            'Create a new panel
            Dim NewPanel As New Panel
            NewPanel.Parent = PanelTabControl
            NewPanel.Dock = DockStyle.Fill
            'Backfill the panel collection
            NewPanel.Tag = colPanels.Count
            colPanels.Add(NewPanel, "", Nothing, Nothing)
            'Create a new button
            Dim NewCmd As New Button
            NewCmd.Text = Title
            AddHandler NewCmd.Click, AddressOf Tab_Click
            NewCmd.Parent = PanelButtons
            NewCmd.Width = cmdTab.Width
            NewCmd.Height = cmdTab.Height
            NewCmd.Top = cmdTab.Top
            ' Buttons run left to right with 10-pixel gaps. With the 88-wide template at left 4,
            ' the button added when Count is 2 goes at 4 + 98 * 2 = 200.
            NewCmd.Left = cmdTab.Left + ((cmdTab.Width + 10) * colButtons.Count)
            NewCmd.Tag = colButtons.Count
            colButtons.Add(NewCmd, "", Nothing, Nothing)
        Catch ex As Exception
            'Trace error
        End Try
    End Sub

    ''' <summary>Ensure the right panel is painted on</summary>
    ''' <param name="e">Event params</param>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Visibility is reapplied on every paint, so only the selected tab's panel stays shown.
        ShowCurrentPanel()
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>What happens when a tab is clicked</summary>
    ''' <param name="sender">Calling object</param>
    ''' <param name="e">Empty argument</param>
    ''' <remarks>Sets the new tab selected and changes the visibility on</remarks>
    Private Sub Tab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTab.Click
        Try
            ' Tag holds either the string "0" or an Integer, and CInt accepts both.
            mvarSelectedTab = CInt(CType(sender, Button).Tag)
            ShowCurrentPanel()
        Catch ex As Exception
            'Trace log
        End Try
    End Sub

    ''' <summary>Set the visibility of the panels, i.e. the current tab is visible</summary>
    ''' <remarks></remarks>
    Private Sub ShowCurrentPanel()
        Try
            For Each cP As Panel In colPanels
                ' Panels whose Tag differs from the selected index are hidden.
                If CType(cP.Tag, Integer) = mvarSelectedTab Then
                    cP.Visible = True
                Else
                    cP.Visible = False
                End If
            Next
        Catch ex As Exception
            'Trace log
        End Try
    End Sub

    Private Sub PanelTab_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelTab.Paint
    End Sub
End Class
