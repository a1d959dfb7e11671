' Stand-in for the GallaTor framework's base form (GallaTor.Winforms.KryptonToolkit.Forms.BaseForm,
' the vendor's, not served by any registry): the services the screen is created with, a status strip
' with a text and a progress bar, and the pipeline that turns a data worker's events into the
' Begin/End...Action overrides.
Imports GallaTor.Data
Imports GallaTor.UI.Core

Namespace GallaTor.Winforms.KryptonToolkit.Forms

    Public Class BaseForm
        Inherits Form

        Private ReadOnly _StatusStrip As New StatusStrip With {.Dock = DockStyle.Bottom}
        Private ReadOnly _StatusLabel As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly _ProgressBar As New ToolStripProgressBar With {.Visible = False}

        Public Sub New(services As IServiceProvider)
            Me.Services = services
            _StatusStrip.Items.AddRange(New ToolStripItem() {_StatusLabel, _ProgressBar})
            Controls.Add(_StatusStrip)
        End Sub

        ''' <summary>The program's service provider, handed to every screen.</summary>
        Protected ReadOnly Property Services As IServiceProvider

        Public Property ShowStatusStrip As Boolean
            Get
                Return _StatusStrip.Visible
            End Get
            Set(value As Boolean)
                _StatusStrip.Visible = value
            End Set
        End Property

#Region " Status and progress "

        Protected Sub StatusSetInfo(icon As FormIcons, format As String, ParamArray args As Object())
            _StatusLabel.Text = If(args IsNot Nothing AndAlso args.Length > 0, String.Format(format, args), format)
            _StatusStrip.Refresh()
        End Sub

        Protected Sub StatusClearInfo()
            _StatusLabel.Text = String.Empty
        End Sub

        Protected Sub ProgressBarInitialize(max As Integer)
            _ProgressBar.Minimum = 0
            _ProgressBar.Maximum = Math.Max(max, 0)
            _ProgressBar.Value = 0
            _ProgressBar.Visible = True
        End Sub

        Protected Sub ProgressBarSetValue(value As Integer)
            _ProgressBar.Value = Math.Max(_ProgressBar.Minimum, Math.Min(value, _ProgressBar.Maximum))
        End Sub

        Protected Sub ProgressBarReset()
            _ProgressBar.Value = 0
            _ProgressBar.Visible = False
        End Sub

#End Region

#Region " Data events "

        ''' <summary>Handed to the data layer, which reports each step of its work through it.</summary>
        Protected Sub HandleBaseFormEvents(sender As Object, e As DataProcessingEventArgs)
            If TypeOf e Is BeginExecQueryEventArgs Then
                BeginExecQueryAction(DirectCast(e, BeginExecQueryEventArgs))
            ElseIf TypeOf e Is BeginLoadDataEventArgs Then
                BeginLoadDataAction(DirectCast(e, BeginLoadDataEventArgs))
            ElseIf TypeOf e Is EndLoadDataEventArgs Then
                EndLoadDataAction(DirectCast(e, EndLoadDataEventArgs))
            End If
        End Sub

        Protected Overridable Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
            Cursor = Cursors.WaitCursor
        End Sub

        Protected Overridable Sub BeginLoadDataAction(e As BeginLoadDataEventArgs)
        End Sub

        Protected Overridable Sub EndLoadDataAction(e As EndLoadDataEventArgs)
            Cursor = Cursors.Default
        End Sub

#End Region

    End Class

End Namespace
