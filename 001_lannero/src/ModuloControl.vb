' Module-level public state visible across the project: an 11 by 11 string table, a string and a
' flag.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic.Compatibility
Imports System.Resources
Imports System.Web.UI.Page
Imports System.Reflection
Imports System.Web.HttpUtility
Imports System.Drawing.Printing
Imports System.Web

Partial Module ModuloControl

    ''' <summary>
    ''' Upper bounds of 10 give indexes 0 to 10 in both dimensions.
    ''' </summary>
    Public m_lArrayStoreProceduresLinkedFields(10, 10) As String
    Public mSTRParametros As String

    Public m_lvboolControlReady As Boolean

End Module
