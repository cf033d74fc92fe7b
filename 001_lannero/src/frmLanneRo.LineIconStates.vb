' Keeps up to eight line icons on the form (pictImgLine1 to pictImgLine8) in step with the line
' state that vsuao reports. fnSetOnPictLastLine claims a slot for a line: it shows the icon, sets
' its tooltip and Tag, and records the slot's open flag and line value in the form's m_gvint
' fields before drawing the icon. fnSetPictLineHold later redraws a slot that already shows a
' line. It uses ImgLine26 when the line is held and ImgLine24 when it is busy but not held, and it
' records the name of the image shown. Both leave an idle line's icon untouched, and both ignore
' slot numbers outside 1 to 8. Option Strict Off lets the Object returned by
' ResourceManager.GetObject be assigned straight to PictureBox.Image; a resource that is not an
' image fails only at run time, and the surrounding Try blocks swallow that failure.
Option Strict Off
Option Explicit On
Imports System.Net.Sockets
Imports System.Media
Imports NAudio
Imports NAudio.Wave
Imports System.Web.Script.Serialization
Imports MySql.Data.MySqlClient
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One ToolTip is shared by all eight line icons; SetToolTip keeps its text per control, so
    ''' setting the text for one icon replaces only that icon's earlier text.
    ''' </summary>
    Private m_toolTipLines As New ToolTip()

   Public Sub fnSetPictLineHold(ByVal lngPictLine As Long, ByVal lngLine As Long)


        Select Case lngPictLine

            Case 1

                ' Hold is checked only for a busy line; an idle line leaves both the image and the
                ' recorded image name unchanged.
                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        ' Any failure loading or assigning the resource is swallowed and the icon
                        ' keeps its previous image; the name field and Refresh come after the
                        ' assignment, so they are skipped too.
                        Try

                            pictImgLine1.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            m_gvintPictLineOpenImageName1 = "ImgLine26"
                            ' Refresh repaints the icon at once rather than waiting for the next
                            ' paint message.
                            pictImgLine1.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        ' Busy but not held: ImgLine24 is shown, and its name is stored the same
                        ' way as in the held case.
                        Try

                            pictImgLine1.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            m_gvintPictLineOpenImageName1 = "ImgLine24"
                            pictImgLine1.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

            ' Slots 2 to 8 repeat the slot 1 logic, each with its own PictureBox and image-name
            ' field.
            Case 2

                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        Try

                            pictImgLine2.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            m_gvintPictLineOpenImageName2 = "ImgLine26"
                            pictImgLine2.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        Try

                            pictImgLine2.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            m_gvintPictLineOpenImageName2 = "ImgLine24"
                            pictImgLine2.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

            Case 3

                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        Try

                            pictImgLine3.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            m_gvintPictLineOpenImageName3 = "ImgLine26"
                            pictImgLine3.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        Try

                            pictImgLine3.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            m_gvintPictLineOpenImageName3 = "ImgLine24"
                            pictImgLine3.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

            Case 4

                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        Try

                            pictImgLine4.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            m_gvintPictLineOpenImageName4 = "ImgLine26"
                            pictImgLine4.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        Try

                            pictImgLine4.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            m_gvintPictLineOpenImageName4 = "ImgLine24"
                            pictImgLine4.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

            Case 5

                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        Try

                            pictImgLine5.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            m_gvintPictLineOpenImageName5 = "ImgLine26"
                            pictImgLine5.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        Try

                            pictImgLine5.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            m_gvintPictLineOpenImageName5 = "ImgLine24"
                            pictImgLine5.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

            Case 6

                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        Try

                            pictImgLine6.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            m_gvintPictLineOpenImageName6 = "ImgLine26"
                            pictImgLine6.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        Try

                            pictImgLine6.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            m_gvintPictLineOpenImageName6 = "ImgLine24"
                            pictImgLine6.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

            Case 7

                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        Try

                            pictImgLine7.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            m_gvintPictLineOpenImageName7 = "ImgLine26"
                            pictImgLine7.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        Try

                            pictImgLine7.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            m_gvintPictLineOpenImageName7 = "ImgLine24"
                            pictImgLine7.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

            ' Slot 8 is the last one; any other lngPictLine falls through the Select Case with no
            ' effect.
            Case 8

                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        Try

                            pictImgLine8.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            m_gvintPictLineOpenImageName8 = "ImgLine26"
                            pictImgLine8.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        Try

                            pictImgLine8.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            m_gvintPictLineOpenImageName8 = "ImgLine24"
                            pictImgLine8.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

        End Select

    End Sub

    Public Sub fnSetOnPictLastLine(ByVal lngTotLines As Long, ByVal lngLine As Long)

        Dim lngLine2 As Long = 0

        lngLine2 = lngLine + 1

        Select Case lngTotLines

            Case 1

                pictImgLine1.Visible = True
                ' Each call sets the form's shared ToolTip for the icon, which carries the
                ' one-based line number.
                Dim toolTipTest1 As ToolTip = m_toolTipLines
                toolTipTest1.SetToolTip(pictImgLine1, "Line " & lngLine2.ToString.Trim())

                ' The Tag holds the line number as passed, one less than the number in the
                ' tooltip.
                pictImgLine1.Tag = lngLine
                ' Flags slot 1 as open (1) and stores the line beside it.
                m_gvintPictLineOpen1 = 1
                m_gvintLineOpenValue1 = lngLine

                ' Only the image is set here. Unlike fnSetPictLineHold, this leaves the slot's
                ' m_gvintPictLineOpenImageName field unchanged, and an idle line keeps whatever
                ' image the icon already had.
                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        ' A failed resource load or cast is swallowed, leaving the icon visible
                        ' with its earlier image.
                        Try

                            pictImgLine1.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            pictImgLine1.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        Try

                            pictImgLine1.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            pictImgLine1.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

            ' Slots 2 and 3 repeat slot 1 step for step, with the image logic written inline.
            Case 2

                pictImgLine2.Visible = True
                Dim toolTipTest2 As ToolTip = m_toolTipLines
                toolTipTest2.SetToolTip(pictImgLine2, "Line " & lngLine2.ToString.Trim())

                pictImgLine2.Tag = lngLine
                m_gvintPictLineOpen2 = 1
                m_gvintLineOpenValue2 = lngLine

                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        Try

                            pictImgLine2.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            pictImgLine2.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        Try

                            pictImgLine2.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            pictImgLine2.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

            Case 3

                pictImgLine3.Visible = True
                Dim toolTipTest3 As ToolTip = m_toolTipLines
                toolTipTest3.SetToolTip(pictImgLine3, "Line " & lngLine2.ToString.Trim())

                pictImgLine3.Tag = lngLine
                m_gvintPictLineOpen3 = 1
                m_gvintLineOpenValue3 = lngLine

                If vsuao.IsLineBusy(lngLine) Then

                    If vsuao.IsLineHold(lngLine) Then

                        Try

                            pictImgLine3.Image = My.Resources.ResourceManager.GetObject("ImgLine26")

                            pictImgLine3.Refresh()

                        Catch ex As Exception

                        End Try

                    Else

                        Try

                            pictImgLine3.Image = My.Resources.ResourceManager.GetObject("ImgLine24")

                            pictImgLine3.Refresh()

                        Catch ex As Exception

                        End Try

                    End If

                End If

            Case 4

                pictImgLine4.Visible = True
                Dim toolTipTest4 As ToolTip = m_toolTipLines
                toolTipTest4.SetToolTip(pictImgLine4, "Line " & lngLine2.ToString.Trim())

                pictImgLine4.Tag = lngLine
                m_gvintPictLineOpen4 = 1
                m_gvintLineOpenValue4 = lngLine

                ' Slots 4 to 8 hand the image choice to fnSetPictLineState, which applies the same
                ' busy and hold rules as the inline code for slots 1 to 3.
                fnSetPictLineState(pictImgLine4, lngLine)

            Case 5

                pictImgLine5.Visible = True
                Dim toolTipTest5 As ToolTip = m_toolTipLines
                toolTipTest5.SetToolTip(pictImgLine5, "Line " & lngLine2.ToString.Trim())

                pictImgLine5.Tag = lngLine
                m_gvintPictLineOpen5 = 1
                m_gvintLineOpenValue5 = lngLine

                fnSetPictLineState(pictImgLine5, lngLine)

            Case 6

                pictImgLine6.Visible = True
                Dim toolTipTest6 As ToolTip = m_toolTipLines
                toolTipTest6.SetToolTip(pictImgLine6, "Line " & lngLine2.ToString.Trim())

                pictImgLine6.Tag = lngLine
                m_gvintPictLineOpen6 = 1
                m_gvintLineOpenValue6 = lngLine

                fnSetPictLineState(pictImgLine6, lngLine)

            Case 7

                pictImgLine7.Visible = True
                Dim toolTipTest7 As ToolTip = m_toolTipLines
                toolTipTest7.SetToolTip(pictImgLine7, "Line " & lngLine2.ToString.Trim())

                pictImgLine7.Tag = lngLine
                m_gvintPictLineOpen7 = 1
                m_gvintLineOpenValue7 = lngLine

                fnSetPictLineState(pictImgLine7, lngLine)

            ' Slot 8 is the highest; if lngTotLines is above 8, the line gets no icon and no slot
            ' fields are set.
            Case 8

                pictImgLine8.Visible = True
                Dim toolTipTest8 As ToolTip = m_toolTipLines
                toolTipTest8.SetToolTip(pictImgLine8, "Line " & lngLine2.ToString.Trim())

                pictImgLine8.Tag = lngLine
                m_gvintPictLineOpen8 = 1
                m_gvintLineOpenValue8 = lngLine

                fnSetPictLineState(pictImgLine8, lngLine)

        End Select

    End Sub

    ''' <summary>
    ''' Sets pict to ImgLine26 for a busy line on hold or to ImgLine24 for a busy line not on hold,
    ''' and does nothing for an idle line. It touches no slot flag, line value or image-name field,
    ''' so that bookkeeping stays with the caller.
    ''' </summary>
    Private Sub fnSetPictLineState(ByVal pict As PictureBox, ByVal lngLine As Long)

        If vsuao.IsLineBusy(lngLine) Then

            ' Hold is queried only once the line is known to be busy; for example, a busy line
            ' that is also held yields "ImgLine26".
            Dim strImage As String = If(vsuao.IsLineHold(lngLine), "ImgLine26", "ImgLine24")

            ' If the resource cannot be loaded or cast to an image, the exception is swallowed,
            ' Refresh is skipped and the icon keeps its previous image.
            Try

                pict.Image = My.Resources.ResourceManager.GetObject(strImage)

                pict.Refresh()

            Catch ex As Exception

            End Try

        End If

    End Sub

End Class
