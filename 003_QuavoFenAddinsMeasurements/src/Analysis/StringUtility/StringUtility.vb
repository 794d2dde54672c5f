' Holds default report text and style names and builds small HTML table fragments for reports. Two
' lazily created singletons expose public string fields. Their private constructors set the
' defaults, and callers reach the one shared object through GetInstance, so a field changed by one
' caller is seen by every later caller. MarkerHTMLStringHelper fills fixed templates by replacing
' placeholder words, and its outputs can be nested, such as cells passed to GetRowTD.
Imports System.IO


#Region "String Utility"
Namespace Analysis.StringUtility
Namespace Markers

#Region "PreDefinedString"
''<Summary>String & Style Pre-Definitions as a singleton</summary>
Public Class PreDefinedString

    ''' <summary>
    ''' Shared instance; it stays Nothing until the first GetInstance call creates it.
    ''' </summary>
    Private Shared m_objPDString As PreDefinedString = Nothing

#Region "<< Singleton Implementation Begin >>"

    ''' <summary>
    ''' Private, so instances come only from GetInstance. The symbols are stored as plain
    ''' characters, not as entity forms.
    ''' </summary>
    Private Sub New()

        ' Default String definitions
        LT_GREATER_THAN_STRING = ">"     '&amp;gt;"
        LT_LESS_THAN_STRING = "<"     '&amp;lt;"
        LT_EQUAL_STRING = "="     '&amp;eq;"
        LT_LT_PERCENTAGE_STRING = "%"     '&amp;percent;"

    End Sub

    Public Shared Function GetInstance() As PreDefinedString

        ' Creates the object on first use only, so later calls return the same object and keep any
        ' field changes made through it.
        If m_objPDString Is Nothing Then m_objPDString = New PreDefinedString
        Return m_objPDString

    End Function

#End Region

    ''' <summary>
    ''' Public writable fields, so assignments through any reference to the singleton apply
    ''' everywhere.
    ''' </summary>
    Public LT_GREATER_THAN_STRING As String     '&amp;gt;"
    Public LT_LESS_THAN_STRING As String     '&amp;lt;"
    Public LT_EQUAL_STRING As String     '&amp;eq;"

    Public LT_LT_PERCENTAGE_STRING As String     '&amp;percent;"

End Class
#End Region

#Region "MarkerStringConstant"
''' <summary>
''' Singleton holding report titles, format patterns and style names, set up the same way as
''' PreDefinedString.
''' </summary>
Public Class MarkerStringConstant

    ' Gene Configuration Trace - GCT
    '=================================================
    ' The following section defines the differenc strings for
    ' resolving meta-data attributes
    '=================================================
    Public GCT_STRING_TITLE As String               '"GENE CONFIGURATION TRACE"  
    Public GCT_STRING_SUMMARY_TITLE As String       '"SUMMARY"
    Public GCT_STRING_IRT_TITLE As String           '"INTENSITY REFERENCING TECHNIQUE"
    Public GCT_STRING_OD_TITLE As String            '"OPTICAL DENSITY"
    Public GCT_STRING_THRESHOLD_TITLE As String     '"THRESHOLD SELECTION SUMMARY"
    Public GCT_STRING_COLOCALIZATION_TITLE As String    '"COLOCALIZATION SUMMARY"
    Public GCT_STRING_LINESCAN_TITLE As String          '"LINESCAN - {No.}"
    Public GCT_STRING_TOTAL_INTENSITY_TITLE As String   '"TOTAL INTENSITY SUMMARY"   
    Public GCT_STRING_DISTANCE_COMPARTMENT_MAPPING_TITLE As String  '"Compartment Mapping with Intensity Vector Path"
    ''' <summary>
    ''' The constructor does not set this field, so it stays Nothing unless a caller assigns it.
    ''' </summary>
    Public GCT_STRING_FOUTRIER_TITLE As String

    Public GCT_OBJECTS_TITLE As String
    Public GCT_OVERLAY_TITLE As String

    ''' <summary>
    ''' The {0} placeholder suits String.Format, so String.Format(GCT_STRING_CHANNEL_NUMBER, 2)
    ''' gives "CHANNEL-2".
    ''' </summary>
    Public GCT_STRING_CHANNEL_NUMBER As String      '"CHANNEL-{No.}"
    Public GCT_STRING_THRESHOLD_NUMBER As String    '"THRESHOLD-{No.}"

    ''' <summary>
    ''' Two placeholders, for the current page and the total, so page 3 of 10 gives "PAGE 3 of 10".
    ''' </summary>
    Public GCT_STRING_FOOTER_PAGENUMBER As String   '"PAGE {0} of {1}"  
    Public GCT_STRING_FOOTER_GCT_RUND_NUMBER As String   '"GCT RUN: {0}"  
    Public GCT_STRING_PRODUCT_NAME_VERSION As String
    Public GCT_STRING_GCTNAME As String

    ' Below are constants for Report tag styles
    Public GCT_STYLE_DEFAULT_TEXT_STYLE As String

    ''' <summary>
    ''' The constructor sets none of the style fields, so each stays Nothing until assigned.
    ''' </summary>
    Public GCT_STYLE_FOOTER_TEXT As String
    Public GCT_STYLE_FOOTER_TEXT_STYLE As String


    ' Defining Table Styles
    Public GCT_STYLE_TABLE1 As String
    Public GCT_STYLE_TABLE1_STYLE As String
    Public GCT_STYLE_TABLE1_WIDOW As String
    Public GCT_STYLE_TABLE1_HEADER As String
    Public GCT_STYLE_TABLE1_HEADER_STYLE As String
    Public GCT_STYLE_TABLE1_ROW1 As String
    Public GCT_STYLE_TABLE1_ROW1_STYLE As String
    Public GCT_STYLE_TABLE1_ROW2 As String
    Public GCT_STYLE_TABLE1_ROW2_STYLE As String

    Public GCT_STYLE_LINESCAN_TABLE As String
    Public GCT_STYLE_LINESCAN_TABLE_STYLE As String

    Public GCT_STYLE_DISTANCE_COMPARTMENT_MAPPING_TABLE As String
    Public GCT_STYLE_DISTANCE_COMPARTMENT_MAPPING_TABLE_STYLE As String

    Public GCT_STYLE_FOURIER_TABLE As String
    Public GCT_STYLE_FOURIER_TABLE_STYLE As String
    Public GCT_STYLE_FOURIER_SUBSECTION2_STYLE As String
    Public GCT_STYLE_FOURIER_COLOCALIZATION_MEASUREMENTS_SUBSECTION2_STYLE As String
    Public GCT_STYLE_FOURIER_MAXIMUM_SUBSECTION2_STYLE As String
    Public GCT_STYLE_FOURIER_COLOCALIZATION_TABLE As String
    Public GCT_STYLE_FOURIER_COLOCALIZATION_TABLE_STYLE As String
    Public GCT_STYLE_FOURIER_MAXIMUM_TABLE As String
    Public GCT_STYLE_FOURIER_MAXIMUM_TABLE_STYLE As String
    Public GCT_STYLE_FOURIER_FIT_PARAMETERS_SUBSECTION2_STYLE As String
    Public GCT_STYLE_FOURIER_FIT_PARAMETERS_TABLE As String
    Public GCT_STYLE_FOURIER_FIT_PARAMETERS_TABLE_STYLE As String
    Public GCT_STYLE_FOURIER_MAXIMUM_IMAGE_SUBSECTION2_STYLE As String
    Public GCT_STYLE_FOURIER_MAXIMUM_IMAGE_STYLE As String
    Public GCT_STYLE_FOURIER_COLOCALIZATION_IMAGE_SUBSECTION2_STYLE As String
    Public GCT_STYLE_FOURIER_COLOCALIZATION_IMAGE_STYLE As String

    Private Sub New()

        ' Default values
        GCT_STRING_TITLE = "GENE CONFIGURATION TRACE"
        ' Each section title prefixes the main title, which must be assigned first. If it were
        ' still Nothing, the concatenation would give only the suffix, such as ": SUMMARY".
        GCT_STRING_SUMMARY_TITLE =GCT_STRING_TITLE + ": SUMMARY"
        GCT_STRING_IRT_TITLE = GCT_STRING_TITLE + ": IRT"
        GCT_STRING_OD_TITLE = GCT_STRING_TITLE + ": OD"
        GCT_STRING_THRESHOLD_TITLE = GCT_STRING_TITLE + ": THRESHOLD"
        GCT_STRING_COLOCALIZATION_TITLE = GCT_STRING_TITLE + ": COLOCALIZATION"
        GCT_STRING_LINESCAN_TITLE = GCT_STRING_TITLE + ": LINESCAN"

        GCT_STRING_TOTAL_INTENSITY_TITLE = GCT_STRING_TITLE + ": TOTAL INTENSITY"

        GCT_STRING_DISTANCE_COMPARTMENT_MAPPING_TITLE = GCT_STRING_TITLE + ": Compartment Mapping"


        GCT_OBJECTS_TITLE = "OBJECTS"
        GCT_OVERLAY_TITLE = "OVERLAYS"

        GCT_STRING_CHANNEL_NUMBER = "CHANNEL-{0}" '"CHANNEL-{No.}"
        GCT_STRING_THRESHOLD_NUMBER = "THRESHOLD-{0}" '"THRESHOLD-{No.}"

        GCT_STRING_FOOTER_PAGENUMBER = "PAGE {0} of {1}"
        GCT_STRING_PRODUCT_NAME_VERSION = "McM 2.0.5760"

    End Sub

    Private Shared m_objMSC As MarkerStringConstant = Nothing

    ''' <summary>
    ''' Returns the shared instance, creating it on the first call.
    ''' </summary>
    Public Shared Function GetInstance() As MarkerStringConstant

        If m_objMSC Is Nothing Then m_objMSC = New MarkerStringConstant
        Return m_objMSC

    End Function

End Class
#End Region

End Namespace

Namespace StringHelper

#Region "String Helper Class"

    Public Class MarkerHTMLStringHelper
        Public Shared Function GetCellTD(ByVal str As String, Optional ByVal count As Integer = 0, Optional ByVal colspan As Integer = 0) As String
            ' Every "str" in the template is replaced with the given text. The text goes in as
            ' given, and a Nothing value removes the match, giving "<td></td>".
            Dim returnedString As String = <![CDATA[<td>str</td>]]>.Value
            returnedString = returnedString.Replace("str", str)

            Return returnedString
        End Function    'GetCellTD()

        Public Shared Function GetCellTD_COLSPAN(ByVal str As String, ByVal colnum As Integer) As String
            ' The cell text is substituted before "spannum", so a cell text that contains
            ' "spannum" would also receive the column count.
            Dim returnedString As String = <![CDATA[<td colspan="spannum">str</td>]]>.Value
            returnedString = returnedString.Replace("str", str)
            ' "{0:0}" writes the integer with no group separators, so GetCellTD_COLSPAN("Total",
            ' 3) gives <td colspan="3">Total</td>.
            returnedString = returnedString.Replace("spannum", String.Format("{0:0}", colnum))

            Return returnedString
        End Function    'GetCellTD_COLSPAN()

        Public Shared Function GetRowTD(ByVal str As String) As String
            ' Expects already built cell markup, such as joined GetCellTD results, and wraps it in
            ' one row.
            Dim returnedString As String = <![CDATA[<tr>str</tr>]]>.Value
            returnedString = returnedString.Replace("str", str)
            Return returnedString
        End Function    'GetRowTD()

        Public Shared Function GetRowSpacingTD(ByVal numCols As Integer) As String
            ' Builds an empty spacer row that spans the table. GetRowSpacingTD(4) gives <tr><td
            ' colspan="4"><p/></td></tr>.
            Dim returnedString As String = <![CDATA[<tr><td colspan="spannum"><p/></td></tr>]]>.Value

            returnedString = returnedString.Replace("spannum", String.Format("{0:0}", numCols))
            Return returnedString
        End Function    'GetRowSpacingTD()

    End Class
#End Region

End Namespace
End Namespace
#End Region
