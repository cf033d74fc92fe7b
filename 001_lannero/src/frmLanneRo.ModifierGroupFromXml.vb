' Reads one menu's modifier group from an XML file in the current working directory. It returns
' the group's label and sets form-level fields for the group id and the maximum, minimum and free
' values.
Imports System.IO
Imports System.Xml

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Methods"

#Region "Menu Functions"

    ''' <summary>
    ''' Returns the trimmed label, or an empty string if the file or the expected elements are
    ''' missing, because empty Catch blocks swallow every failure.
    ''' </summary>
    Public Function GetMenuModifierItemDisplayed(ByVal pMenuId As Integer, ByVal pXMLFileName As String) As String
        Dim vxmlMenuDoc, vxmlMenuDocDetail As New XmlDocument
        Dim vxmlNodeList As XmlNodeList
        Dim vxmlnodemoddsc, vxmlnodemdid, vxmlnodemax, vxmlnodemin, vxmlnodefree As XmlNodeList
        Dim vstrLabel As String = ""
        m_vstrOptionModifierGroupIdSelected = ""
        vstrModMenuOptionsButtonBackColor = 16777088
        vstrModMenuOptionsButtonForeColor = 0
        ' For example, pMenuId 12 gives the element name "Modifier12".
        Dim vstrXMLMenuDetailNodeName As String = ("Modifier").Trim + pMenuId.ToString.Trim  'Modifier + Menu Id
        Try
            ' The path depends on the process's current directory, so a change to that directory
            ' changes which file is read.
            If IO.File.Exists(IO.Directory.GetCurrentDirectory + "\" + pXMLFileName.Trim) Then
                Try
                    vxmlMenuDoc.Load(IO.Directory.GetCurrentDirectory + "\" + pXMLFileName.Trim)

                    'Get the Node record specified by vstrXMLMenuDetailNodeName 
                    Try
                        vxmlNodeList = vxmlMenuDoc.GetElementsByTagName(vstrXMLMenuDetailNodeName)
                        ' Only the first matching element is copied into its own document, so the
                        ' tag searches below see just that group; with no match, Item(0) is
                        ' Nothing and the label stays empty.
                        vxmlMenuDocDetail.LoadXml(vxmlNodeList.Item(0).OuterXml.ToString())
                        'Get NodeList Data from nodes specified by names
                        vxmlnodemoddsc = vxmlMenuDocDetail.GetElementsByTagName("moddsc")
                        vxmlnodemdid = vxmlMenuDocDetail.GetElementsByTagName("mdid")
                        vxmlnodemax = vxmlMenuDocDetail.GetElementsByTagName("max")
                        vxmlnodemin = vxmlMenuDocDetail.GetElementsByTagName("min")
                        vxmlnodefree = vxmlMenuDocDetail.GetElementsByTagName("free")

                        Try
                            ' Any exception here, such as a missing element, skips the later
                            ' assignments but keeps those already made.
                            vstrLabel = vxmlnodemoddsc.Item(0).InnerText.ToString.Trim  'get text of node item
                            m_vstrOptionModifierGroupIdSelected = vxmlnodemdid.Item(0).InnerText.ToString.Trim
                            vlngModifiersMaximum = vxmlnodemax.Item(0).InnerText.ToString.Trim
                            vlngModifiersMinumum = vxmlnodemin.Item(0).InnerText.ToString.Trim
                            vlngModifiersFree = vxmlnodefree.Item(0).InnerText.ToString.Trim


                        Catch ex As Exception
                        End Try
                    Catch ex As Exception
                    End Try

                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
        Return vstrLabel.Trim
    End Function

#End Region


#End Region

End Class
