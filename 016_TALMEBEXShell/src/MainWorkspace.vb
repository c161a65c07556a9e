Imports Microsoft.Practices.CompositeUI.SmartParts

''' <summary>
''' The shell's "MainWorkspace": shows one screen at a time, filling the area beside the
''' navigation tree. A screen that is a Form is hosted as a child form (TopLevel False).
''' </summary>
Public Class MainWorkspace
    Inherits Panel
    Implements IWorkspace

    ''' <summary>
    ''' Shows the screen in place of the one shown before. The earlier screen is only hidden
    ''' here; its presenter closes it when the shell asks it to (topic "CloseYourView").
    ''' </summary>
    Public Sub Show(ByVal smartPart As Object) Implements IWorkspace.Show
        Me.Show(smartPart, Nothing)
    End Sub

    Public Sub Show(ByVal smartPart As Object, ByVal smartPartInfo As ISmartPartInfo) Implements IWorkspace.Show
        Dim view As Control = DirectCast(smartPart, Control)
        For Each shown As Control In Me.Controls
            If shown IsNot view Then shown.Hide()
        Next
        If Not Me.Controls.Contains(view) Then
            ' The screen keeps at least its designed size; the workspace scrolls when it is smaller.
            Me.AutoScrollMinSize = view.Size
        End If
        If TypeOf view Is Form Then
            Dim form As Form = DirectCast(view, Form)
            form.TopLevel = False
            form.FormBorderStyle = FormBorderStyle.None
        End If
        view.Dock = DockStyle.Fill
        If Not Me.Controls.Contains(view) Then Me.Controls.Add(view)
        view.Show()
        view.BringToFront()
    End Sub

    ''' <summary>
    ''' Takes the screen out of the workspace; the presenter disposes it afterwards.
    ''' </summary>
    Public Sub Close(ByVal smartPart As Object) Implements IWorkspace.Close
        Dim view As Control = TryCast(smartPart, Control)
        If view IsNot Nothing AndAlso Me.Controls.Contains(view) Then
            Me.Controls.Remove(view)
        End If
    End Sub

End Class
