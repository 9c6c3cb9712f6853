' Stand-in for LogicNP.ShellObjects' Wizard control, which can't be had here: only what frmJRGWiz and its
' designer use. It shows one page at a time, a header with the page's Caption and Description above a page
' that is not Custom, and Back, Next, Finish (on the last page) and Cancel along the bottom.
Namespace LogicNP.ShellObjects

    Public Enum AutoBoolean
        Auto
        [True]
        [False]
    End Enum

    Public Enum WizardPageType
        Standard
        Custom
    End Enum

    Public Class WizardPageCancelEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class WizardPage
        Inherits Panel

        Private _nextButtonEnabled As AutoBoolean = AutoBoolean.Auto

        Public Property Caption As String = ""
        Public Property Description As String = ""
        Public Property HelpButtonEnabled As AutoBoolean
        Public Property HelpButtonVisible As AutoBoolean
        Public Property PageType As WizardPageType

        Public Event NextButtonClick(ByVal sender As Object, ByVal e As WizardPageCancelEventArgs)
        Public Event FinishButtonClick(ByVal sender As Object, ByVal e As CancelEventArgs)

        ''' <summary>Next is enabled unless this is False, also when it changes while the page is shown.</summary>
        Public Property NextButtonEnabled As AutoBoolean
            Get
                Return _nextButtonEnabled
            End Get
            Set(ByVal value As AutoBoolean)
                _nextButtonEnabled = value
                TryCast(Parent, Wizard)?.UpdateButtons()
            End Set
        End Property

        Friend Function RaiseNext() As Boolean
            Dim e As New WizardPageCancelEventArgs()
            RaiseEvent NextButtonClick(Me, e)
            Return Not e.Cancel
        End Function

        Friend Function RaiseFinish() As Boolean
            Dim e As New CancelEventArgs()
            RaiseEvent FinishButtonClick(Me, e)
            Return Not e.Cancel
        End Function
    End Class

    Public Class WizardPageCollection
        Inherits List(Of WizardPage)
        Private ReadOnly _wizard As Wizard

        Friend Sub New(ByVal wizard As Wizard)
            _wizard = wizard
        End Sub

        Public Shadows Sub AddRange(ByVal pages() As WizardPage)
            MyBase.AddRange(pages)
            _wizard.Controls.AddRange(pages)
            _wizard.ShowPage(0)
        End Sub
    End Class

    Public Class Wizard
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _header As New Panel With {.Dock = DockStyle.Top, .Height = 60, .BackColor = Color.White}
        Private ReadOnly _caption As New Label With {.Location = New Point(12, 8), .AutoSize = True, .UseMnemonic = False, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
        Private ReadOnly _description As New Label With {.Location = New Point(24, 30), .AutoSize = True, .UseMnemonic = False}
        Private ReadOnly _buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 50, .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(8, 12, 8, 8)}
        Private ReadOnly _back As New Button With {.Text = "< Back"}
        Private ReadOnly _next As New Button With {.Text = "Next >"}
        Private ReadOnly _finish As New Button With {.Text = "Finish"}
        Private ReadOnly _cancel As New Button With {.Text = "Cancel"}
        Private _index As Integer

        Public ReadOnly Property Pages As WizardPageCollection

        Public Sub New()
            Pages = New WizardPageCollection(Me)
            _header.Controls.AddRange(New Control() {_caption, _description})
            _buttons.Controls.AddRange(New Control() {_cancel, _finish, _next, _back})
            Controls.AddRange(New Control() {_header, _buttons})
            AddHandler _back.Click, Sub() ShowPage(_index - 1)
            AddHandler _next.Click, Sub() If Pages(_index).RaiseNext() Then ShowPage(_index + 1)
            AddHandler _finish.Click, Sub() If Pages(_index).RaiseFinish() Then FindForm().Close()
            AddHandler _cancel.Click, Sub() FindForm().Close()
        End Sub

        Friend Sub ShowPage(ByVal index As Integer)
            _index = index
            For i As Integer = 0 To Pages.Count - 1
                Pages(i).Visible = (i = index)
            Next
            _header.Visible = Pages(index).PageType <> WizardPageType.Custom
            _caption.Text = Pages(index).Caption
            _description.Text = Pages(index).Description
            UpdateButtons()
        End Sub

        Friend Sub UpdateButtons()
            Dim last As Boolean = (_index = Pages.Count - 1)
            _back.Enabled = _index > 0
            _next.Visible = Not last
            _next.Enabled = Pages(_index).NextButtonEnabled <> AutoBoolean.False
            _finish.Visible = last
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ShowPage(_index)
        End Sub
    End Class

End Namespace
