''' <summary>
''' A time-of-day picker built from two combo boxes: HH lists hours 00 to 23 and MM lists minutes in
''' five-minute steps from 00 to 55. Value combines the date of the last value set with the parsed
''' hour and minute, with seconds at zero; a box that does not parse contributes 0. Choosing hour 00
''' rebuilds MM without 00 and selects 05, so 00:00 cannot be picked from the lists. Any other hour
''' restores the full minute list and tries to keep the previous minute position, falling back to
''' the first entry.
''' </summary>
Public Class TimePicker

    Public Sub New()
        InitializeComponent()
        RenderCmbos()
    End Sub

    Private Sub RenderCmbos()
        Dim M As Integer
        HH.Items.Clear()
        For M = 0 To 23
            HH.Items.Add(M.ToString.PadLeft(2, "0"c))
        Next
        MM.Items.Clear()
        For M = 0 To 11
            MM.Items.Add((M * 5).ToString.PadLeft(2, "0"c))
        Next
    End Sub

    Property Value() As DateTime
        Get
            On Error Resume Next
            Dim xH As Integer = Integer.Parse(HH.Text)
            On Error Resume Next
            Dim xM As Integer = Integer.Parse(MM.Text)
            Value = New DateTime(TDate.Year, TDate.Month, TDate.Day, xH, xM, 0, 0)
        End Get
        Set(ByVal Tdt As DateTime)
            TDate = Tdt
            HH.Text = TDate.Hour.ToString.PadLeft(2, "0"c)
            MM.Text = TDate.Minute.ToString.PadLeft(2, "0"c)
            On Error Resume Next
            If Len(HH.Text) = 0 Then HH.SelectedIndex = 0
            On Error Resume Next
            If Len(MM.Text) = 0 Then MM.SelectedIndex = 0
        End Set
    End Property
    Private TDate As DateTime

    Private Sub MM_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MM.SelectedIndexChanged

    End Sub

    Private Sub HH_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HH.SelectedIndexChanged
        Dim M As Integer
        Dim X As Integer = Integer.Parse(HH.Text)
        If X = 0 Then
            MM.Items.Clear()
            For M = 1 To 11
                MM.Items.Add((M * 5).ToString.PadLeft(2, "0"c))
            Next
            If MM.Items.Count > 0 Then MM.SelectedIndex = 0
        Else
            Dim OldMM As Integer = MM.SelectedIndex
            MM.Items.Clear()
            For M = 0 To 11
                MM.Items.Add((M * 5).ToString.PadLeft(2, "0"c))
            Next
            If MM.Items.Count > 0 Then
                Try
                    MM.SelectedIndex = OldMM
                Catch
                    MM.SelectedIndex = 0
                End Try
            End If
        End If
    End Sub
End Class
