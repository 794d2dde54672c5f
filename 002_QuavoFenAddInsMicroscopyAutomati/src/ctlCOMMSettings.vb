' Builds a settings panel for a device's serial port with three combo boxes for baud rate, stop
' bits and parity, filled from a McAutoDevAttributes collection. Init must run first: it stores
' the collection and lists each setting's allowed values through SetUpCombo, disabling any combo
' whose attribute is absent. The Apply click reads the same three attributes again, writes each
' selected item's Tag back as the attribute's Value, and then raises COMMSettingsApplied.
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Microscopy.Automation
Imports DevComponents.Editors

Public Class ctlCOMMSettings

    Public Event COMMSettingsApplied()

    ''' <summary>
    ''' Shared between Init and the Apply handler; while it is Nothing, no attribute is read or
    ''' written.
    ''' </summary>
    Private m_Attributes As McAutoDevAttributes


    Public Sub Init(ByVal Attributes As McAutoDevAttributes)

        m_Attributes = Attributes

        ' With no collection, the combos keep their designer state and Apply only raises the
        ' event.
        If m_Attributes Is Nothing Then
            Exit Sub
        End If

        Dim attr As IMcAutoDevAttribute = m_Attributes.Item(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortBaudRate)

        If Not (attr Is Nothing) Then
            SetUpCombo(attr, Me.cbBaudRate)
        Else
            cbBaudRate.Enabled = False
        End If

        attr = m_Attributes.Item(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortSBits)

        If Not (attr Is Nothing) Then
            SetUpCombo(attr, Me.cbStopBits)
        Else
            Me.cbStopBits.Enabled = False
        End If

        attr = m_Attributes.Item(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortParity)

        If Not (attr Is Nothing) Then
            SetUpCombo(attr, Me.cbParity)
        Else
            Me.cbParity.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Re-enables the combo, since Init may have disabled it earlier.
    ''' </summary>
    Private Sub SetUpCombo(ByVal theAttr As IMcAutoDevAttribute, ByVal cbAttr As DevComponents.DotNetBar.Controls.ComboBoxEx)
        cbAttr.Enabled = True
        Dim item As ComboItem
        Dim itemIndex As Integer
        Dim selectedItemindex As Integer = 0

        '  Steps through the table if the attribute type contains a limited set
        '  of predefined values.
        If (theAttr.Flags And mcAutoDevFlags.mcAutoDevAttrHasTable) = mcAutoDevFlags.mcAutoDevAttrHasTable Then
            Dim TableArray() As String
            TableArray = theAttr.TableDesc
            Dim countTableArray As Integer
            countTableArray = TableArray.GetLength(0)

            Dim i As Integer
            For i = 0 To countTableArray - 1
                Dim val As String
                val = TableArray(i)
                item = New ComboItem
                item.Text = val
                ' The Tag holds the device's table value, not the shown text, so Apply writes back
                ' the value the device expects.
                item.Tag = theAttr.TableValue(i)

                itemIndex = cbAttr.Items.Add(item)
                ' Index is compared with the table position i, which matches the item position
                ' only while the combo started empty.
                If i = theAttr.Index Then
                    selectedItemindex = itemIndex
                End If
            Next i


            '  Generates the table if the attribute type contains a numeric
            '  value but has a value range by looping through it at the proper
            '  step size.
        Else

            '  Creates the table if the attribute type contains a numeric value
            '  but has a value range by looping through it at the proper step
            '  size.
            Dim index As Integer

            ' Each bound is rounded by CInt. For example, Min 0, Max 10 and Step 5 give items 0, 5
            ' and 10.
            For index = CInt(theAttr.Min) To CInt(theAttr.Max) Step CInt(theAttr.Step)
                Dim val As String
                val = String.Format("{0}", index)
                item = New ComboItem
                item.Text = val
                item.Tag = index

                itemIndex = cbAttr.Items.Add(item)
                ' If no step lands on the current Value, selectedItemindex stays 0 and the first
                ' item is selected.
                If index = theAttr.Value Then
                    selectedItemindex = itemIndex
                End If
            Next index
        End If

        cbAttr.SelectedIndex = selectedItemindex

    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click

        ' Listeners are notified even when nothing is written.
        If m_Attributes Is Nothing Then
            RaiseEvent COMMSettingsApplied()
            Exit Sub
        End If

        Dim attr As IMcAutoDevAttribute
        attr = m_Attributes.Item(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortBaudRate)
        Dim item As ComboItem

        If Not (attr Is Nothing) Then
            ' The Tag is the table value or Integer stored by SetUpCombo.
            item = CType(Me.cbBaudRate.SelectedItem, ComboItem)
            attr.Value = item.Tag
        End If

        attr = m_Attributes.Item(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortSBits)

        If Not (attr Is Nothing) Then
            item = CType(Me.cbStopBits.SelectedItem, ComboItem)
            attr.Value = item.Tag
        End If

        attr = m_Attributes.Item(mcAutoDevAttributeIDs.mcAutoDevAttributeIDsSerialPortParity)

        If Not (attr Is Nothing) Then
            item = CType(Me.cbParity.SelectedItem, ComboItem)
            attr.Value = item.Tag
        End If

        RaiseEvent COMMSettingsApplied()

    End Sub

End Class
