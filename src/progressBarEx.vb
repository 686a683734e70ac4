' Draws a horizontal progress bar on a PictureBox. The properties hold a range and a current
' value, and every change calls Refresh so the Paint handler redraws from the stored fields. Paint
' fills a gray background, a colored bar whose width is proportional to Value within
' Minimum..Maximum, optional translucent white bands across the top, and an optional centered
' percentage. Value assignments outside the range throw instead of being clamped.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's code.
''' </summary>
<DebuggerStepThrough()> _
Public Class ProgressBarEx
    Inherits PictureBox

    Private intMinimum As Integer = 0
    Private intMaximum As Integer = 100
    Private intValue As Integer = 0

    Private clrBgColor As Color = Color.LimeGreen 'Color.FromArgb(50, 205, 50)
    Private clrProgressTextColor As Color = Color.Black

    Private blnShowProgressText As Boolean = True
    Private blnShowReflection As Boolean = True

    ''' <summary>
    ''' Only used within Paint, to center the percentage text.
    ''' </summary>
    Private textSize As SizeF

    Public Sub New()

        Me.BorderStyle = BorderStyle.FixedSingle
        Me.Width = 100
        Me.Height = 23
        ' Double buffering avoids flicker, since each property set forces an immediate repaint.
        Me.DoubleBuffered = True

    End Sub

    <DefaultValue(0)> _
    Public Property Minimum() As Integer
        Get
            Return intMinimum
        End Get
        Set(ByVal value As Integer)
            ' Negative values throw. Value is pulled up to the new Minimum so it stays in range,
            ' but Minimum is not checked against Maximum.
            If value < 0 Then
                Throw New Exception("O valor '" & value.ToString & "' não é válido para 'Minimum'. 'Minimum' deve ser maior ou igual a 0." & vbCrLf & "Nome do parâmetro: 'Minimum'")
            Else
                intMinimum = value
                If intValue < intMinimum Then intValue = intMinimum
                Me.Refresh()
            End If
        End Set
    End Property

    <DefaultValue(100)> _
    Public Property Maximum() As Integer
        Get
            Return intMaximum
        End Get
        Set(ByVal value As Integer)
            ' Negative values throw, and a Value above the new Maximum is pulled down to it.
            If value < 0 Then
                Throw New Exception("O valor '" & value.ToString & "' não é válido para 'Maximum'. 'Maximum' deve ser maior ou igual a 0." & vbCrLf & "Nome do parâmetro: 'Maximum'")
            Else
                intMaximum = value
                If intValue > intMaximum Then intValue = intMaximum
                Me.Refresh()
            End If
        End Set
    End Property

    <DefaultValue(0)> _
    Public Property Value() As Integer
        Get
            Return intValue
        End Get
        Set(ByVal value As Integer)
            ' Unlike Minimum and Maximum, which clamp Value, an out-of-range assignment here
            ' throws and leaves Value unchanged. Callers must therefore set the range before the
            ' value.
            If value >= intMinimum And value <= intMaximum Then
                intValue = value
                Me.Refresh()
            Else
                Throw New Exception("O valor '" & value.ToString & "' não é válido para 'Value'. 'Value' deve estar entre 'Minimum' e 'Maximum'." & vbCrLf & "Nome do parâmetro: 'Value'")
            End If
        End Set
    End Property

    <DefaultValue(GetType(Color), "50, 205, 50")> _
    Public Property ProgressBarColor() As Color
        Get
            Return clrBgColor
        End Get
        Set(ByVal value As Color)
            clrBgColor = value
            Refresh()
        End Set
    End Property

    <DefaultValue(GetType(Color), "0, 0, 0")> _
    Public Property ProgressTextColor() As Color
        Get
            Return clrProgressTextColor
        End Get
        Set(ByVal value As Color)
            clrProgressTextColor = value
            Refresh()
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property ShowProgressText() As Boolean
        Get
            Return blnShowProgressText
        End Get
        Set(ByVal value As Boolean)
            blnShowProgressText = value
            Refresh()
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property ShowReflection() As Boolean
        Get
            Return blnShowReflection
        End Get
        Set(ByVal value As Boolean)
            blnShowReflection = value
            Refresh()
        End Set
    End Property

    Public Sub PerformStep()
        ' Advances one unit and stops silently at Maximum, so repeated calls never throw.
        If intValue < intMaximum Then
            intValue += 1
            Refresh()
        End If
    End Sub

    Private Sub ProgressBarEx_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Dim iLocationX As Integer = Me.Location.X
        Dim iLocationY As Integer = Me.Location.Y
        Dim iSizeWidth As Integer = Me.Width
        Dim iSizeHeight As Integer = Me.Height
        Dim iClientWidth As Integer = Me.ClientSize.Width

        ' Pixels per unit. E.g. client width 758 with range 0..100 gives 759 / 100 = 7.59, so
        ' Value 50 draws 379.5 px. When Maximum equals Minimum, the ratio is taken as 0 and the bar
        ' stays empty.
        Dim fratio As Single = If(Me.Maximum = Me.Minimum, 0.0F, (iClientWidth + 1) / (Me.Maximum - Me.Minimum))
        Dim iProgressBarWidth As Single = fratio * (intValue - intMinimum)

        Using brBack As New SolidBrush(Color.LightGray), brBar As New SolidBrush(clrBgColor)
            e.Graphics.FillRectangle(brBack, 0, 0, iSizeWidth, iSizeHeight)
            e.Graphics.FillRectangle(brBar, 0, 0, iProgressBarWidth, iSizeHeight)
        End Using

        ' Bars at least 13 px tall get two 3-pixel bands, the upper one more opaque. Shorter bars
        ' get one band that is half of (height - 2), for example 4.5 px for height 11.
        If blnShowReflection = True Then
            If iSizeHeight >= 13 Then
                Using brTop As New SolidBrush(Color.FromArgb(150, 255, 255, 255)), brLow As New SolidBrush(Color.FromArgb(125, 255, 255, 255))
                    e.Graphics.FillRectangle(brTop, 0, 0, iSizeWidth, 3)
                    e.Graphics.FillRectangle(brLow, 0, 3, iSizeWidth, 3)
                End Using
            Else
                Using brTop As New SolidBrush(Color.FromArgb(150, 255, 255, 255))
                    e.Graphics.FillRectangle(brTop, 0, 0, iSizeWidth, (iSizeHeight - 2.0F) / 2.0F)
                End Using
            End If
        End If

        If blnShowProgressText = True Then
            ' The percentage comes from the drawn width, not from Value. With client width 758 and
            ' Value 50, the bar is 379.5 px, and 37950 / 758 is 50.06, truncated to "50%".
            Dim strOut As String = Math.Truncate((100 * iProgressBarWidth) / Me.ClientSize.Width).ToString & "%"
            textSize = e.Graphics.MeasureString(strOut, Font)
            Using brText As New SolidBrush(clrProgressTextColor)
                ' The text is centered on the control and raised by one pixel.
                e.Graphics.DrawString(strOut, Font, brText, (iSizeWidth / 2) - (textSize.Width / 2), (iSizeHeight / 2) - (textSize.Height / 2) - 1)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' A width change alters the pixels-per-unit ratio, so the bar is redrawn.
    ''' </summary>
    Private Sub ProgressBarEx_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

End Class
