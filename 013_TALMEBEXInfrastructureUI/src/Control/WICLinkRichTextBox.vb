Namespace Control

    ''' <summary>
    ''' Kind of a link in a WICLinkRichTextBox (LinkData.Type).
    ''' </summary>
    Public Enum LinkType
        VendorLink = 1
        DateLink = 2
    End Enum

    ''' <summary>
    ''' Rich text box that holds hyperlinks. InsertLink writes MyLinkData.LinkText at the caret as a
    ''' link that keeps a copy of MyLinkData; clicking the link raises HyperLinkClicked with that copy.
    ''' </summary>
    Public Class WICLinkRichTextBox
        Inherits RichTextBox

        ''' <summary>
        ''' What a link shows and carries.
        ''' </summary>
        Public Class LinkData
            Private _hyperLinkData As Object
            Private _linkText As String
            Private _supplementLinkData1 As Object
            Private _supplementLinkData2 As Object
            Private _supplementLinkData3 As Object
            Private _supplementLinkData4 As Object
            Private _type As Integer

            ''' <summary>
            ''' The object the link stands for.
            ''' </summary>
            Public Property HyperLinkData() As Object
                Get
                    Return _hyperLinkData
                End Get
                Set(ByVal value As Object)
                    _hyperLinkData = value
                End Set
            End Property

            ''' <summary>
            ''' The text shown as the link.
            ''' </summary>
            Public Property LinkText() As String
                Get
                    Return _linkText
                End Get
                Set(ByVal value As String)
                    _linkText = value
                End Set
            End Property

            Public Property SupplementLinkData1() As Object
                Get
                    Return _supplementLinkData1
                End Get
                Set(ByVal value As Object)
                    _supplementLinkData1 = value
                End Set
            End Property

            Public Property SupplementLinkData2() As Object
                Get
                    Return _supplementLinkData2
                End Get
                Set(ByVal value As Object)
                    _supplementLinkData2 = value
                End Set
            End Property

            Public Property SupplementLinkData3() As Object
                Get
                    Return _supplementLinkData3
                End Get
                Set(ByVal value As Object)
                    _supplementLinkData3 = value
                End Set
            End Property

            Public Property SupplementLinkData4() As Object
                Get
                    Return _supplementLinkData4
                End Get
                Set(ByVal value As Object)
                    _supplementLinkData4 = value
                End Set
            End Property

            ''' <summary>
            ''' The kind of link (a LinkType value).
            ''' </summary>
            Public Property Type() As Integer
                Get
                    Return _type
                End Get
                Set(ByVal value As Integer)
                    _type = value
                End Set
            End Property

            Friend Function Copy() As LinkData
                Return DirectCast(Me.MemberwiseClone(), LinkData)
            End Function
        End Class

        ''' <summary>
        ''' A link placed in the text.
        ''' </summary>
        Private Class PlacedLink
            Public Start As Integer
            Public Length As Integer
            Public Data As LinkData
        End Class

        Private _myLinkData As New LinkData()
        Private ReadOnly _links As New List(Of PlacedLink)

        Public Event HyperLinkClicked(ByVal sender As Object, ByVal e As HyperLinkClickedEventargs)

        ''' <summary>
        ''' The data of the next link InsertLink writes.
        ''' </summary>
        Public Property MyLinkData() As LinkData
            Get
                Return _myLinkData
            End Get
            Set(ByVal value As LinkData)
                _myLinkData = value
            End Set
        End Property

        ''' <summary>
        ''' Writes MyLinkData.LinkText at the caret, blue and underlined, as a link carrying a copy
        ''' of MyLinkData.
        ''' </summary>
        Public Sub InsertLink()
            Dim text As String = If(_myLinkData.LinkText, String.Empty)
            Dim start As Integer = Me.SelectionStart
            Dim baseFont As Font = If(Me.SelectionFont, Me.Font)
            Me.SelectedText = text
            Me.Select(start, text.Length)
            Me.SelectionColor = Color.Blue
            Me.SelectionFont = New Font(baseFont, baseFont.Style Or FontStyle.Underline)
            Me.Select(start + text.Length, 0)
            Me.SelectionColor = Me.ForeColor
            Me.SelectionFont = baseFont
            _links.Add(New PlacedLink With {.Start = start, .Length = text.Length, .Data = _myLinkData.Copy()})
        End Sub

        ''' <summary>
        ''' Emptying the text drops its links.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If Me.TextLength = 0 Then
                _links.Clear()
            End If
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button <> MouseButtons.Left Then
                Exit Sub
            End If
            Dim index As Integer = Me.GetCharIndexFromPosition(e.Location)
            For Each link As PlacedLink In _links
                If index >= link.Start AndAlso index < link.Start + link.Length Then
                    RaiseEvent HyperLinkClicked(Me, New HyperLinkClickedEventargs(link.Data))
                    Exit For
                End If
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Arguments of WICLinkRichTextBox.HyperLinkClicked: the data of the clicked link.
    ''' </summary>
    Public Class HyperLinkClickedEventargs
        Inherits EventArgs

        Private ReadOnly _linkData As WICLinkRichTextBox.LinkData

        Public Sub New(ByVal linkData As WICLinkRichTextBox.LinkData)
            _linkData = linkData
        End Sub

        Public ReadOnly Property LinkData() As WICLinkRichTextBox.LinkData
            Get
                Return _linkData
            End Get
        End Property

    End Class

End Namespace
