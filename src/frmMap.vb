Public Class frmMap

    Private Sub pic_Map_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Map.MouseDoubleClick

        ' Tells the main window the map is hidden; Escape does the same.
        frmMain.mapShown = 0
        Me.Hide()

    End Sub

    Private Sub pic_Map_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Map.MouseMove

        Try
            Dim nearestDistance As Single = 9999
            Dim toolTipToUse As New previewData
            Dim aircraftTitle As String = String.Empty
            Dim aircraftToolTip As String = String.Empty
            Dim foundMatch As Boolean = False

            ' With no aircraft loaded, any tooltip already set stays in place.
            If frmMain.aircraftData.Count > 0 Then 'make sure we have at least one aircraft on the map
                For Each aircraft In frmMain.aircraftData 'cycle through all the loaded aircraft data
                    Dim mouseDistanceFromAircraftInPixels As Single = Math.Abs(Math.Sqrt((Math.Pow(e.Location.X - aircraft.x, 2)) + (Math.Pow(e.Location.Y - aircraft.y, 2)))) 'calculate the mouse distance from the aircraft
                    ' Only aircraft within 10 pixels count. nearestDistance keeps the best distance,
                    ' so a later one at 3.2 replaces a hit at 3.4; equal distances keep the
                    ' earlier aircraft.
                    If mouseDistanceFromAircraftInPixels < nearestDistance And mouseDistanceFromAircraftInPixels < 10 Then 'find the tool tip closest to the mouse
                        nearestDistance = mouseDistanceFromAircraftInPixels
                        toolTipToUse = aircraft
                        foundMatch = True
                    End If
                Next

                If foundMatch Then 'found aircraft tool tip
                    aircraftTitle = "Flight Information"
                    aircraftToolTip = toolTipToUse.toolTip
                    ' Rebuild the balloon only when the text changes, so moving within one
                    ' aircraft's radius leaves the shown tooltip alone.
                    If tt_Aircraft.GetToolTip(pic_Map) <> aircraftToolTip Then
                        tt_Aircraft.RemoveAll()
                        tt_Aircraft.ToolTipTitle = aircraftTitle
                        tt_Aircraft.AutoPopDelay = 10000
                        tt_Aircraft.SetToolTip(pic_Map, aircraftToolTip)
                    End If
                Else 'didn't find any aircraft tool tip
                    tt_Aircraft.RemoveAll()
                End If
            End If
        Catch NullException As NullReferenceException
            'catch aircraft that don't exist when altering airports
            'do not do anything here....
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ultimate Traffic 2 Traffic Preview")
        End Try

    End Sub

#Region "Key Down Event"

    Private Sub frmMap_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            frmMain.mapShown = 0
            Me.Hide()
        End If

    End Sub

#End Region

End Class
