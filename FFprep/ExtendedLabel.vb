' A Label subclass that paints its own text through one StringFormat kept per instance, so layout
' options the base Label does not expose can be set. Each Boolean property reads or toggles one
' flag bit on that format, and Trimming sets the format's trimming; each setter then invalidates
' the control so the next OnPaint picks up the change. Changes to RightToLeft and TextAlign are
' translated onto the same format, so every setting meets in the single DrawString call in
' OnPaint.
Option Strict On
Option Explicit On 
Imports System
Imports System.Drawing
Imports System.Windows.Forms
''' <summary>
''' A more feature full label component.
''' </summary>
Public Class ExtendedLabel
    Inherits Label

#Region "  Member Variables "
    ''' <summary>
    ''' Holds the flags, trimming and alignment that OnPaint hands to DrawString; every property and
    ''' override reads or writes it.
    ''' </summary>
    Private StringFormat As StringFormat
#End Region

#Region "  Constructor "
    ''' <summary>
    ''' Public constructor for the ExtendedLabel class
    ''' </summary>
    Public Sub New()
        ' The format is built from a copy of GenericDefault, so setting flags here leaves the
        ' shared generic instance unchanged.
        Me.StringFormat = New StringFormat(StringFormat.GenericDefault)
    End Sub
#End Region

#Region "  Public Properties "

    ''' <summary>
    ''' Writes the string vertically across the control
    ''' </summary>
    Public Property Vertical() As Boolean
        Get
            ' The flag is tested by masking, so other bits set on the format do not affect the
            ' result.
            Return ((Me.StringFormat.FormatFlags And _
               StringFormatFlags.DirectionVertical) <> 0)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Me.StringFormat.FormatFlags = Me.StringFormat.FormatFlags Or _
                   StringFormatFlags.DirectionVertical
            Else
                ' And Not clears only this bit: flags of NoWrap plus DirectionVertical become just
                ' NoWrap.
                Me.StringFormat.FormatFlags = _
                   Me.StringFormat.FormatFlags And Not StringFormatFlags.DirectionVertical
            End If
            ' Invalidate schedules a repaint; without it the new direction would not show until
            ' something else redraws the control.
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Toggles the LineLimit flag in the same way as Vertical, keeping the other bits.
    ''' </summary>
    Public Property LineLimit() As Boolean
        Get
            Return ((Me.StringFormat.FormatFlags And _
               StringFormatFlags.LineLimit) <> 0)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Me.StringFormat.FormatFlags = _
                Me.StringFormat.FormatFlags Or StringFormatFlags.LineLimit
            Else
                Me.StringFormat.FormatFlags = _
                   Me.StringFormat.FormatFlags And Not StringFormatFlags.LineLimit
            End If
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Toggles the NoClip flag, leaving the other bits unchanged.
    ''' </summary>
    Public Property NoClip() As Boolean
        Get
            Return ((Me.StringFormat.FormatFlags And StringFormatFlags.NoClip) <> 0)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Me.StringFormat.FormatFlags = Me.StringFormat.FormatFlags Or StringFormatFlags.NoClip
            Else
                Me.StringFormat.FormatFlags = _
                   Me.StringFormat.FormatFlags And Not StringFormatFlags.NoClip
            End If
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Toggles the NoWrap flag, leaving the other bits unchanged.
    ''' </summary>
    Public Property NoWrap() As Boolean
        Get
            Return ((Me.StringFormat.FormatFlags And StringFormatFlags.NoWrap) <> 0)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Me.StringFormat.FormatFlags = Me.StringFormat.FormatFlags Or StringFormatFlags.NoWrap
            Else
                Me.StringFormat.FormatFlags = _
                   Me.StringFormat.FormatFlags And Not StringFormatFlags.NoWrap
            End If
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the format's trimming mode and repaints.
    ''' </summary>
    Public Property Trimming() As StringTrimming
        Get
            Return Me.StringFormat.Trimming
        End Get
        Set(ByVal value As StringTrimming)
            Me.StringFormat.Trimming = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "  Methods "
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The layout rectangle spans the full control size from the origin, so alignment is
        ' measured against the whole control.
        Dim r As New RectangleF(0, 0, Me.Width, Me.Height)
        ' The brush is created for each paint from the current ForeColor and disposed by Using
        ' when drawing ends.
        Using b As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(Me.Text, _
               Me.Font, _
               b, _
               r, _
               Me.StringFormat)
        End Using
    End Sub

    Protected Overrides Sub OnRightToLeftChanged( _
        ByVal e As EventArgs)
        ' Any value other than No, including Inherit, sets the right-to-left flag; only No clears
        ' it.
        If (Me.RightToLeft <> System.Windows.Forms.RightToLeft.No) Then
            Me.StringFormat.FormatFlags = _
               Me.StringFormat.FormatFlags Or StringFormatFlags.DirectionRightToLeft
        Else
            Me.StringFormat.FormatFlags = _
               Me.StringFormat.FormatFlags And Not _
               StringFormatFlags.DirectionRightToLeft
        End If
        ' The flag is updated before the base handler runs, so anything the base call triggers
        ' sees the new direction.
        MyBase.OnRightToLeftChanged(e)
    End Sub

    Protected Overrides Sub OnTextAlignChanged( _
        ByVal e As EventArgs)
        ' Mono's Label constructor sets TextAlign before this class's constructor has run.
        If Me.StringFormat Is Nothing Then Me.StringFormat = New StringFormat(StringFormat.GenericDefault)
        ' The row of TextAlign picks the vertical line alignment: MiddleRight gives Center here.
        Select Case (TextAlign)
            Case ContentAlignment.TopLeft, _
                 ContentAlignment.TopCenter, _
                 ContentAlignment.TopRight
                Me.StringFormat.LineAlignment = StringAlignment.Near
            Case ContentAlignment.MiddleLeft, _
                 ContentAlignment.MiddleCenter, _
                 ContentAlignment.MiddleRight
                Me.StringFormat.LineAlignment = StringAlignment.Center
            Case ContentAlignment.BottomLeft, _
                 ContentAlignment.BottomCenter, _
                 ContentAlignment.BottomRight
                Me.StringFormat.LineAlignment = StringAlignment.Far
        End Select
        ' The column of TextAlign picks the horizontal alignment: MiddleRight gives Far here, so
        ' the text sits centred vertically and right-aligned.
        Select Case (TextAlign)
            Case ContentAlignment.TopLeft, _
                 ContentAlignment.MiddleLeft, _
                 ContentAlignment.BottomLeft
                Me.StringFormat.Alignment = StringAlignment.Near
            Case ContentAlignment.TopCenter, _
                 ContentAlignment.MiddleCenter, _
                 ContentAlignment.BottomCenter
                Me.StringFormat.Alignment = StringAlignment.Center
            Case ContentAlignment.TopRight, _
                 ContentAlignment.MiddleRight, _
                 ContentAlignment.BottomRight
                Me.StringFormat.Alignment = StringAlignment.Far
        End Select
        MyBase.OnTextAlignChanged(e)
    End Sub
#End Region

End Class
