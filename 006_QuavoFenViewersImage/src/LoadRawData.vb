' Dialog form that describes a headerless raw image file (pixel type, byte order, bits, width,
' height, start offset and line offset) and turns that description into a descriptor file for the
' "flf" format. On load, the fields are restored from the application settings for this form, and
' then numbers found in the window title override width, height and bits. OK saves the fields back
' to settings and writes the descriptor to the Descriptor path. The shared LoadImage then opens a
' source file through "flf" with such a descriptor.
Imports System.Text.RegularExpressions
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Application

Public Class LoadRawData

    Public Property Descriptor As String = ""

#Region "Constructor"
    Public Sub New(ByVal sourceFile As String, ByVal descriptorFile As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Text = IO.Path.GetFileName(sourceFile)
        Descriptor = descriptorFile

    End Sub
#End Region

#Region "Public methods"
    ''' <summary>
    ''' Static function to load images using the flf plugin.
    ''' </summary>
    ''' <param name="sourceFile">Flat file source</param>
    ''' <param name="lFlags">Flags as used by IMcImages.Open</param>
    ''' <param name="descriptorFile">Descriptor file as used by the flf plugin.</param>
    ''' <returns>Return loaded image.</returns>
    Public Shared Function LoadImage(ByVal sourceFile As String, _
                                     ByVal lFlags As IQL.Engine.mcImageCreateFlags, _
                                     ByVal descriptorFile As String) As IQL.Engine.McImage

        ' Setup the format
        Dim cf As IQL.IO.McStream = McApplication.ThisApplication.Images.File
        ' Format, descriptor attribute and read mode are set on the application's File stream
        ' before Open is called.
        cf.Format = "flf"
        cf.Attributes("Descriptor") = descriptorFile
        cf.ReadWriteMode = mcfmFileMode.mcfmRead

        ' Open using the format (flf)
        Return McApplication.ThisApplication.Images.Open(sourceFile, lFlags)

    End Function


    ''' <summary>
    ''' Write descriptor.
    ''' </summary>
    Public Sub WriteDescriptor()

        ' Write descriptor
        If String.IsNullOrEmpty(Descriptor) Then
            ' With no path from the constructor, a temporary file name is used and kept in
            ' Descriptor, so the written path can be read back from the property.
            Descriptor = My.Computer.FileSystem.GetTempFileName
        End If

        ' Any index other than 0 or 1, including -1 when nothing is selected, keeps the default
        ' set here; the same holds for the byte order below.
        Dim datatype As String = "IFFCL_GRAY"
        Select Case cbDataType.SelectedIndex
            Case 0
                datatype = "IFFCL_GRAY"
            Case 1
                datatype = "IFFCL_RGB"
        End Select

        Dim byteorder As String = "lsb_msb"
        Select Case cbByteOrder.SelectedIndex
            Case 0
                byteorder = "lsb_msb"
            Case 1
                byteorder = "msb_lsb"
        End Select


        Dim xNs As XNamespace = XNamespace.Get("")
        ' Strings and numeric values are added as text to one element, and Value joins them into a
        ' single string; XElement formats the decimal field values with XmlConvert, so they do not
        ' depend on the current culture.
        Dim content As XElement = New XElement(xNs.GetName("string"))
        content.Add(vbLf + "# Contoso Flat File Descriptor" + vbLf + vbLf)
        content.Add(datatype)
        content.Add(" {" + vbLf + "                bits: ")
        content.Add(nudBits.Value)
        content.Add(vbLf + "                width: ")
        content.Add(nudWidth.Value)
        content.Add(vbLf + "                height: ")
        content.Add(nudHeight.Value)
        content.Add(vbLf + "                start_offset: ")
        content.Add(nudStartOffset.Value)
        content.Add(vbLf + "                datatype: ")
        content.Add(byteorder)
        content.Add(vbLf + "                line_offset: ")
        content.Add(nudLineOffset.Value)
        content.Add(vbLf + "}" + vbLf + "                                   ")

        Dim data As String = content.Value
        ' Passing False overwrites any existing file at that path.
        My.Computer.FileSystem.WriteAllText(Descriptor, data, False)


    End Sub
#End Region

#Region "Event handlers"

    Private Sub LoadRawData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Provide a more palatable error message
        If Not Me.Text.ToLower.EndsWith(".raw") Then
            ' A title without a ".raw" ending swaps the prompt for a resource message formatted
            ' with the application title.
            lblQuestion.Text = String.Format(My.Resources.CouldNotRecognizeFormat, McApplication.ThisApplication.Title)
        End If

        'Get settings
        With McApplication.ThisApplication.Settings(Me.GetType.Namespace, Me.GetType.Name)
            ' Setting nudBits or nudWidth fires their handlers, which recompute nudLineOffset; the
            ' stored line offset is restored afterwards, so it holds unless the title parse below
            ' changes width or bits.
            nudBits.Value = .Get("nudBits", 0)
            nudWidth.Value = .Get("nudWidth", 0)
            nudHeight.Value = .Get("nudHeight", 0)
            nudStartOffset.Value = .Get("nudStartOffset", 0)
            nudLineOffset.Value = .Get("nudLineOffset", 0)
            cbDataType.SelectedIndex = .Get("cbDataType", 0)
            cbByteOrder.SelectedIndex = .Get("cbByteOrder", 0)
        End With

        'Try to grab the width,height,bits from the title         
        Try
            ' Example: "scan_640_480_1_16.raw" gives four numbers, so width is 640, height 480 and
            ' bits 16, with the third number skipped. "640x480x8.raw" gives three numbers and sets
            ' only width and height. Any other count leaves the restored values, and a parse or
            ' range error stops the remaining assignments without a message.
            Dim mc As MatchCollection = Regex.Matches(Me.Text, "\d+")
            Select Case mc.Count
                Case 3
                    nudWidth.Value = Integer.Parse(mc(0).Value)
                    nudHeight.Value = Integer.Parse(mc(1).Value)
                Case 4
                    nudWidth.Value = Integer.Parse(mc(0).Value)
                    nudHeight.Value = Integer.Parse(mc(1).Value)
                    nudBits.Value = Integer.Parse(mc(3).Value)
            End Select

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        'Store settings
        With McApplication.ThisApplication.Settings(Me.GetType.Namespace, Me.GetType.Name)
            .Set("nudBits", nudBits.Value)
            .Set("nudWidth", nudWidth.Value)
            .Set("nudHeight", nudHeight.Value)
            .Set("nudStartOffset", nudStartOffset.Value)
            .Set("nudLineOffset", nudLineOffset.Value)
            .Set("cbDataType", cbDataType.SelectedIndex)
            .Set("cbByteOrder", cbByteOrder.SelectedIndex)
        End With

        ' Write descriptor.
        WriteDescriptor()

        ' The OK result follows the descriptor write, so the descriptor file has been written by
        ' the time the dialog closes with OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub nudBits_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudBits.ValueChanged
        ' Line offset is bytes per row: 16 bits and 640 pixels give 16 * 640 / 8 = 1280.
        nudLineOffset.Value = (nudBits.Value * nudWidth.Value) / 8
    End Sub

    Private Sub nudWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudWidth.ValueChanged
        nudLineOffset.Value = (nudBits.Value * nudWidth.Value) / 8
    End Sub
#End Region

End Class
