''' <summary>
''' A GPS position entry, one row for the latitude and one for the longitude. Each row holds a box
''' for decimal degrees and boxes for degrees (mark Label1 / Label8), minutes (Label2 / Label5) and
''' seconds (Label3 / Label4); the form using it shows one layout, e.g. dlgOptions: degrees,
''' minutes and seconds with 32-wide minute boxes and the minute marks at 216, or degrees and
''' decimal minutes (minute boxes 100 wide, AllowDecimal, marks at 280, seconds hidden).
''' Latitude and Longitude are decimal degrees as text; the boxes of a row follow each other.
''' </summary>
Public Class LatitudeAndLongitude
    Inherits System.Windows.Forms.UserControl

    Public ctlLatitude_Decimal, ctlLatitude_Degrees, ctlLatitude_Minutes, ctlLatitude_Seconds As New BS_CTRL_Base.TextBox
    Public ctlLongitude_Decimal, ctlLongitude_Degrees, ctlLongitude_Minutes, ctlLongitude_Seconds As New BS_CTRL_Base.TextBox
    Public Label1, Label2, Label3, Label4, Label5, Label8 As New BS_CTRL_Base.Label
    Private Label6, Label7 As New BS_CTRL_Base.Label

    Private mbolFilling As Boolean

    Public Sub New()
        AddRow("Latitude:", Label6, 8, ctlLatitude_Decimal, ctlLatitude_Degrees, Label1, ctlLatitude_Minutes, Label2, ctlLatitude_Seconds, Label3)
        AddRow("Longitude:", Label7, 40, ctlLongitude_Decimal, ctlLongitude_Degrees, Label8, ctlLongitude_Minutes, Label5, ctlLongitude_Seconds, Label4)
        Size = New Size(328, 74)
    End Sub

    Public Property Latitude() As String
        Get
            Return ctlLatitude_Decimal.Text
        End Get
        Set(ByVal vstrValue As String)
            ctlLatitude_Decimal.Text = vstrValue
        End Set
    End Property

    Public Property Longitude() As String
        Get
            Return ctlLongitude_Decimal.Text
        End Get
        Set(ByVal vstrValue As String)
            ctlLongitude_Decimal.Text = vstrValue
        End Set
    End Property

    ''' <summary>
    ''' A form that scales to its font (AutoScaleBaseSize) moves the control but leaves its size and
    ''' boxes alone: the form places the boxes and marks in pixels (Setup_LatitudeLongitude).
    ''' </summary>
    Protected Overrides Sub ScaleCore(ByVal vsngX As Single, ByVal vsngY As Single)
        Location = New Point(CInt(Left * vsngX), CInt(Top * vsngY))
    End Sub

    ''' <summary>Lays out one row at vintTop; the boxes after the title sit on the same line.</summary>
    Private Sub AddRow(ByVal vstrTitle As String, ByVal vctlTitle As BS_CTRL_Base.Label, ByVal vintTop As Integer, ByVal vctlDecimal As BS_CTRL_Base.TextBox, ByVal vctlDegrees As BS_CTRL_Base.TextBox, ByVal vctlDegreesMark As BS_CTRL_Base.Label, ByVal vctlMinutes As BS_CTRL_Base.TextBox, ByVal vctlMinutesMark As BS_CTRL_Base.Label, ByVal vctlSeconds As BS_CTRL_Base.TextBox, ByVal vctlSecondsMark As BS_CTRL_Base.Label)
        vctlTitle.Text = vstrTitle
        vctlTitle.TextAlign = ContentAlignment.MiddleLeft
        vctlTitle.SetBounds(0, vintTop, 80, 20)
        vctlDecimal.SetBounds(120, vintTop, 144, 20)
        vctlDegrees.SetBounds(120, vintTop, 44, 20)
        vctlDegreesMark.SetBounds(166, vintTop, 12, 20)
        vctlMinutes.SetBounds(180, vintTop, 32, 20)
        vctlMinutesMark.SetBounds(216, vintTop, 12, 20)
        vctlSeconds.SetBounds(230, vintTop, 34, 20)
        vctlSecondsMark.SetBounds(268, vintTop, 12, 20)
        vctlDegreesMark.Text = "°"
        vctlMinutesMark.Text = "'"
        vctlSecondsMark.Text = """"
        For Each lctlBox As BS_CTRL_Base.TextBox In New BS_CTRL_Base.TextBox() {vctlDecimal, vctlDegrees, vctlMinutes, vctlSeconds}
            lctlBox.AllowAlpha = False
            lctlBox.AllowSpace = False
            lctlBox.AllowNegative = lctlBox Is vctlDecimal Or lctlBox Is vctlDegrees
            lctlBox.AllowDecimal = lctlBox IsNot vctlDegrees And lctlBox IsNot vctlMinutes
            lctlBox.Tag = New BS_CTRL_Base.TextBox() {vctlDecimal, vctlDegrees, vctlMinutes, vctlSeconds}
            AddHandler lctlBox.TextChanged, AddressOf Box_TextChanged
        Next
        Controls.AddRange(New Control() {vctlTitle, vctlDecimal, vctlDegrees, vctlDegreesMark, vctlMinutes, vctlMinutesMark, vctlSeconds, vctlSecondsMark})
    End Sub

    ''' <summary>
    ''' Keeps a row's boxes in step: a change of the decimal degrees fills the degrees, minutes and
    ''' seconds (decimal minutes when the minute box takes decimals), and a change of those fills
    ''' the decimal degrees (seconds counted only beside whole minutes).
    ''' </summary>
    Private Sub Box_TextChanged(ByVal vobjSender As Object, ByVal vobjEventArgs As EventArgs)
        If mbolFilling Then Exit Sub
        Dim lactlRow() As BS_CTRL_Base.TextBox = CType(CType(vobjSender, Control).Tag, BS_CTRL_Base.TextBox())
        Dim lobjCulture As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim ldblValue As Double
        mbolFilling = True
        Try
            If vobjSender Is lactlRow(0) Then
                Dim lbolNumber As Boolean = Double.TryParse(lactlRow(0).Text.Trim, Globalization.NumberStyles.Float, lobjCulture, ldblValue)
                Dim ldblMinutes As Double = (Math.Abs(ldblValue) - Math.Floor(Math.Abs(ldblValue))) * 60
                If Not lbolNumber Then
                    lactlRow(1).Text = ""
                ElseIf ldblValue < 0 Then
                    lactlRow(1).Text = "-" & Math.Floor(Math.Abs(ldblValue)).ToString(lobjCulture)
                Else
                    lactlRow(1).Text = Math.Floor(Math.Abs(ldblValue)).ToString(lobjCulture)
                End If
                If lactlRow(2).AllowDecimal Then
                    If lbolNumber Then
                        lactlRow(2).Text = Math.Round(ldblMinutes, 4).ToString(lobjCulture)
                    Else
                        lactlRow(2).Text = ""
                    End If
                    lactlRow(3).Text = ""
                Else
                    If lbolNumber Then
                        lactlRow(2).Text = Math.Floor(ldblMinutes).ToString(lobjCulture)
                        lactlRow(3).Text = Math.Round((ldblMinutes - Math.Floor(ldblMinutes)) * 60, 2).ToString(lobjCulture)
                    Else
                        lactlRow(2).Text = ""
                        lactlRow(3).Text = ""
                    End If
                End If
            ElseIf (lactlRow(1).Text & lactlRow(2).Text & lactlRow(3).Text).Trim.Length = 0 Then
                lactlRow(0).Text = ""
            Else
                ldblValue = Math.Abs(Val(lactlRow(1).Text)) + Val(lactlRow(2).Text) / 60
                If Not lactlRow(2).AllowDecimal Then ldblValue += Val(lactlRow(3).Text) / 3600
                If lactlRow(1).Text.Trim.StartsWith("-") Then ldblValue = -ldblValue
                lactlRow(0).Text = Math.Round(ldblValue, 6).ToString(lobjCulture)
            End If
        Finally
            mbolFilling = False
        End Try
    End Sub
End Class
