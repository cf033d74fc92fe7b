' Adds one answer to a forced question by its feature code. It trims and checks the item code,
' scales the quantity by the selected split, and picks a price mode from the question's price
' method and the station default. It then looks up the answer's unique id and any fixed price,
' passes everything to AddPizzaItemsModifierPixelFeatureCodeMod, and moves on through
' NextForceQuestionChoice. Form-level fields such as the price mode, fixed price, answer id and
' split quantity are set before the add call, so they are ready when it runs. Company-specific
' lookups apply only when m_vboolEnabledCompanyID is True.
Imports NAudio.Wave

Imports System.IO.Ports

Imports System.Runtime.InteropServices

Imports System.Data.SqlClient
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Web.Script.Serialization
Imports System.Convert
Imports System.Media
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Partial Public Class frmLanneRo
    Inherits Form

    ''' <summary>
    ''' vdblQuantity is an Integer despite its prefix. vboolRemoving and vboolAddingExtra go
    ''' straight to the add call, and vboolAddingExtra also fixes the price mode at 1.
    ''' </summary>
    Private Sub AddNewItemForcedQuestionFeatureCode(aioItemCode As String, vstrQuestionId As String, _
                                                                  vboolRemoving As Boolean, vboolAddingExtra As Boolean, vdblQuantity As Integer, vdblIsDouble As Boolean)
        Dim vstrQuestiontcMenu As String = ""
        Dim vintQuestionTabcMenuPos As Integer = 0
        Dim vintQuestionItcMenuPos As Integer = 0
        Dim vstrItmModifierNameReset As String = ""
        Dim vstrModifierUniqIDGen As String = ""
        Dim vlngFindQuestionIsCombo As Long = 0

        Try
            Dim vstrItemCode As String
            Dim vstrQuestionSubTabID As String = ""
            Dim vstrQuestionItemId As String = ""
            Dim vdblDefaultPrice As Double = 0

            vstrItemCode = ""
            Dim vintEnabledCallingCpnyId As Integer = 0
            Dim vintCpnyIdSelected As Integer = 0
            ' The lookups receive flag 1 and the selected company only when company ids are
            ' enabled; otherwise they receive 0 and 0.
            If m_vboolEnabledCompanyID = True Then
                vintCpnyIdSelected = vintSelectedCallCpnyID
                vintEnabledCallingCpnyId = 1
            End If
            vstrItemCode = aioItemCode.Trim
            ' A blank or whitespace-only code exits before any form-level state is changed.
            If vstrItemCode = "" Then
                Exit Sub
            End If
            m_vlngComboItemIdSelectedPixel = 0  'always zero
            vdblDefaultPrice = vdblQuantity
            vdbolQtySelectedForcedChoice = vdblQuantity
            ' A quantity is shared across a split: for example, 4 with a split of 2 gives 2,
            ' rounded to m_vintGeneralDecimalRoundingPoint places. Quantities below 1 are not
            ' divided.
            If m_vintSelectedSplitForceQuestion > 1 And vdbolQtySelectedForcedChoice >= 1 Then
                vdbolQtySelectedForcedChoice = vdbolQtySelectedForcedChoice / m_vintSelectedSplitForceQuestion
                vdbolQtySelectedForcedChoice = Math.Round(vdbolQtySelectedForcedChoice, m_vintGeneralDecimalRoundingPoint)
            ElseIf m_vintSelectedSplitForceQuestion = 1 And vdbolQtySelectedForcedChoice < 1 Then
                vdbolQtySelectedForcedChoice = vdblDefaultPrice
            End If
            vstrItmModifierNameReset = vstrActiveModifierOpt
            m_vlngItemIdCounterPixel = m_vlngItemIdCounterPixel + 1
            vdblPriceModePixelSelected = 1
            If vboolAddingExtra = True Then
                vdblPriceModePixelSelected = 1
            Else
                'to check if the item has price method
                vlngFindQuestionIsCombo = Modgrl.FindItemHasForceQuestionPriceMethod(vstrItemCode.Trim, vstrQuestionId.Trim, vintEnabledCallingCpnyId, vintCpnyIdSelected)
                ' Method 0 maps to mode 11, methods 1 to 10 keep their value, 11 becomes 12 and 12
                ' becomes 13. Any other value leaves mode 1.
                Select Case vlngFindQuestionIsCombo
                    Case 0
                        vdblPriceModePixelSelected = 11
                    Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10
                        vdblPriceModePixelSelected = vlngFindQuestionIsCombo
                    Case 11
                        vdblPriceModePixelSelected = 12
                    Case 12
                        vdblPriceModePixelSelected = 13
                End Select
            End If

            If _vintEnabledStationDefaultPrice = 1 Then
                Dim vintStnDPriceMthId As Integer = 0

                If m_vboolEnabledCompanyID = True Then
                    vintStnDPriceMthId = CInt(Modgrl.FindItemPriceMethodByStationNo(_vintPOSStationDefaultInuse, 1, vintSelectedCallCpnyID))
                Else
                    vintStnDPriceMthId = CInt(Modgrl.FindItemPriceMethodByStationNo(_vintPOSStationDefaultInuse, 0, vintSelectedCallCpnyID))
                End If

                ' When enabled, the station's method replaces the question's method unless the
                ' lookup returns -1 or 0.
                If vintStnDPriceMthId <> -1 And vintStnDPriceMthId <> 0 Then
                    vdblPriceModePixelSelected = vintStnDPriceMthId
                End If
            End If

            m_vlngAnswerIDSelectedPixel = Modgrl.FindItemHasForceQuestionUniqId(vstrItemCode.Trim, vstrQuestionId.Trim, vintEnabledCallingCpnyId, vintCpnyIdSelected)

            ' Only modes 11 and 12 read a fixed price. These modes come from methods 0 and 11, or
            ' from a station override.
            If vdblPriceModePixelSelected = 12 Or vdblPriceModePixelSelected = 11 Then
                vintItemIdSelectedForceAnswerPrice = 1
                vdblFixedPriceValuePixelSelected = Modgrl.FindItmHasForceQuestionFixedPrice(vstrItemCode.Trim, vstrQuestionId.Trim, vintEnabledCallingCpnyId, vintCpnyIdSelected)
            Else
                vintItemIdSelectedForceAnswerPrice = 0
                vdblFixedPriceValuePixelSelected = 0
            End If
            ' A six-character id from Modgrl.fSearchRandom becomes this modifier's unique id.
            vstrModifierUniqIDGen = Modgrl.fSearchRandom(6)
            'call function to add item
            AddPizzaItemsModifierPixelFeatureCodeMod(vstrItemCode.Trim, vdbolQtySelectedForcedChoice, vstrQuestionSubTabID, vstrQuestionItemId, _
                                                                      vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrQuestiontcMenu.Trim, vintQuestionTabcMenuPos, vstrItmModifierNameReset, vintQuestionItcMenuPos, vstrModifierUniqIDGen, CLng(vdblPriceModePixelSelected), vboolRemoving, vboolAddingExtra)
            ' The choice counter advances only after the add call returns. NextForceQuestionChoice
            ' receives the same company flag and id as the lookups.
            vintNumberChoiceForceQuestionCounter += 1
            NextForceQuestionChoice(vintEnabledCallingCpnyId, vintCpnyIdSelected)

        Catch ex As Exception
            ' Any exception above ends the method with this message. If it is thrown before the
            ' counter line, no choice is counted.
            MsgBox("Error #220122 " + Err.Description + ". Please contact your system manager.")
        End Try
    End Sub
End Class
