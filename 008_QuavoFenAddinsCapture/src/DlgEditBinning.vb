' Lets the user pick an X and Y binning for the capture device attribute passed in the dialog's
' Tag, allowing only bins the attribute's range supports. Initialize reads the range and current
' value, and InitBinSupportValues builds two 4096-entry support tables indexed by offset from the
' smallest bin and sets the spinner limits. Showing then loads the current pair into the spinners.
' Each spinner change is snapped to a supported bin by CheckSupportValue and, in locked mode,
' copied to the other axis. Apply leaves the chosen pair in Tag, while Cancel leaves -1,-1.
Option Explicit On

Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Capture

Partial Public Class DlgEditBinning
     Inherits QuavoFen.Addins.Capture.CaptureSubPanel
    Implements DMcCommandDialogEvents

    ''' <summary>
    ''' Set in Initialize and used by the Apply and Cancel handlers to return the result through Tag
    ''' and close.
    ''' </summary>
    Private _dialog As McCommandModalDialog
    Private _engine As McEngine
    ''' <summary>
    ''' Attribute being edited, taken from the dialog's Tag before Tag is replaced with
    ''' m_CurrentBin.
    ''' </summary>
    Private m_pattr As McCaptDevAttribute

    ''' <summary>
    ''' Entry i tells whether bin m_MinXBin + i is supported, so supported bins must lie within 4095
    ''' of the minimum.
    ''' </summary>
    Private m_BinXSupport(4095) As Boolean ' 4096 values!
    Private m_BinYSupport(4095) As Boolean
    ''' <summary>
    ''' Chosen X and Y bins as bin sizes (after table lookup or power of two), not the attribute's
    ''' raw values; -1 means nothing chosen.
    ''' </summary>
    Private m_CurrentBin(1) As Integer

    ''' <summary>
    ''' Smallest and largest supported bins per axis, used as the base and limit for indexing the
    ''' support arrays.
    ''' </summary>
    Private m_MinXBin As Integer
    Private m_MaxXBin As Integer
    Private m_MinYBin As Integer
    Private m_MaxYBin As Integer
    ''' <summary>
    ''' True when the range is locked, so X and Y share one range and always hold the same bin.
    ''' </summary>
    Private m_bMultiLocked As Boolean

    Private m_bIgnoreControls As Boolean 'to avoid recursive calls to ValueChangedEventHandler

#Region "DMcCommandDialogEvents Events"

    ''' <summary>
    ''' Must run before Showing: it fills the support arrays and m_CurrentBin that Showing reads.
    ''' </summary>
    Public Sub Initialize(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage) Implements DMcCommandDialogEvents.Initialize

        Dim lpsMin, lpsMax, lpsStep, lpsDef, lpsTable As Object
        Dim eFlagsRange As mcCaptAttRangeFlags
        _dialog = CType(dialog, McCommandModalDialog)
        _engine = CType(dialog.Application.Engine, McEngine)

        lpsMin = Nothing
        lpsMax = Nothing
        lpsStep = Nothing
        lpsDef = Nothing
        lpsTable = Nothing

        m_pattr = CType(_dialog.Tag, McCaptDevAttribute)
        m_CurrentBin(0) = -1
        m_CurrentBin(1) = -1
        ' Tag now references the same array that later handlers change, so whoever reads Tag after
        ' closing sees the latest pair, or -1,-1 if nothing was set.
        _dialog.Tag = m_CurrentBin '-- try to recover it if editing the same attribute

        '-- Procure quali valori di parametro siano effettivamente accettabili
        '-- (there could be holes in the range)
        m_pattr.GetRangeExp(lpsMin, lpsMax, lpsStep, lpsDef, lpsTable, Nothing, eFlagsRange)

        InitBinSupportValues(lpsMin, lpsMax, lpsStep, lpsDef, lpsTable, eFlagsRange)
        Dim lpsValue = CType(m_pattr, McCaptDevAttribute).Value
        '-- Reimposta i valori correnti dei controlli
        If (CInt(eFlagsRange) And mcCaptAttRangeFlags.MC_CAPT_ATT_FLAG_RANGE_TABLE) Then
            ' In table mode the attribute value holds row indexes, so each axis is looked up in
            ' its own table row.
            m_CurrentBin(0) = CInt(lpsTable(0, CInt(lpsValue(0))))
            m_CurrentBin(1) = CInt(lpsTable(1, CInt(lpsValue(1))))
        ElseIf (CInt(eFlagsRange) And mcCaptAttRangeFlags.MC_CAPT_ATT_FLAG_RANGE_EXP2) Then
            ' In power-of-two mode the value is an exponent, e.g. 3 gives bin 8.
            m_CurrentBin(0) = CInt(2 ^ (CInt(lpsValue(0))))
            m_CurrentBin(1) = CInt(2 ^ (CInt(lpsValue(1))))
        Else
            m_CurrentBin(0) = CInt(lpsValue(0))
            m_CurrentBin(1) = CInt(lpsValue(1))
        End If
    End Sub

    Public Sub Showing(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage) Implements DMcCommandDialogEvents.Showing

        ' Passing the current bin as both value and previous makes the search go downward, so a
        ' stored bin that is unsupported drops to the nearest lower supported bin.
        Dim newy As Integer = CheckSupportValue(m_CurrentBin(0), m_CurrentBin(0), m_BinXSupport, m_MinXBin, m_MaxXBin)
        McNumUpDnBinX.Value = CDbl(newy)
        newy = CheckSupportValue(m_CurrentBin(1), m_CurrentBin(1), m_BinYSupport, m_MinYBin, m_MaxYBin)
        McNumUpDnBinY.Value = CDbl(newy)
    End Sub
    ''' <summary>
    ''' These dialog events need no action; the result is handed back only through Tag by the button
    ''' handlers.
    ''' </summary>
    Public Sub Hiding(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage, ByRef Cancel As Boolean) Implements DMcCommandDialogEvents.Hiding

    End Sub
    Public Sub Closing(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage, ByRef Cancel As Boolean) Implements DMcCommandDialogEvents.Closing

    End Sub
    Public Sub Dock(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage) Implements DMcCommandDialogEvents.Dock

    End Sub
    Public Sub Float(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage) Implements DMcCommandDialogEvents.Float

    End Sub
    Public Sub MDIFloat(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage) Implements DMcCommandDialogEvents.MDIFloat

    End Sub
    Public Sub Terminate(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage) Implements DMcCommandDialogEvents.Terminate

    End Sub
    Public Sub Clicking(ByVal dialog As IMcCommandDialog, ByVal Page As IMcCommandPage, ByVal Command As mcCommandType, ByRef Cancel As Boolean) Implements DMcCommandDialogEvents.Clicking

    End Sub
#End Region


    ''' <summary>
    ''' Walks the attribute range in order, records the first and last bins as min and max, and
    ''' clears support entries for every bin that falls between two consecutive supported bins. bRet
    ''' is never changed, so the result is True whenever it returns.
    ''' </summary>
    Private Function InitBinSupportValues( _
    ByVal vMin As Object, _
    ByVal vMax As Object, _
    ByVal vStep As Object, _
    ByVal vDef As Object, _
    ByVal vTableVal As Object, _
    ByVal eFlagsRange As mcCaptAttRangeFlags _
    ) As Boolean

        Dim vBin(1) As Integer
        Dim bRet As Boolean
        Dim iValue As Integer, iOtherValue As Integer
        Dim i As Integer
        Dim lpsSupport() As Integer
        Dim lpsMinSupport() As Integer = Nothing
        Dim lpsMaxSupport() As Integer = Nothing

        bRet = True

        '-- Siccome la lista supportata e` limitata solo da min e max, 
        '-- alloco ed azzero una lista di byte
        i = 0
        ' Everything starts as supported; only the gaps found below are cleared.
        While i <= 4095 '-- ad ogni binning possibile associo un abooleano che me lo identifica come supportato o meno
            m_BinXSupport(i) = True '-- Rende possibile uscire da loop con = "false"
            m_BinYSupport(i) = True '-- Rende possibile uscire da loop con = "false"
            i = i + 1
        End While

        Dim bIsTable As Boolean = False
        Dim step2 As Integer = 0
        Dim lpsStep As Integer
        ' Table and power-of-two modes walk indexes or exponents one by one; only the linear mode
        ' uses the attribute's own step.
        If (eFlagsRange And mcCaptAttRangeFlags.MC_CAPT_ATT_FLAG_RANGE_TABLE) Then
            bIsTable = True
            lpsStep = 1
        ElseIf (eFlagsRange And mcCaptAttRangeFlags.MC_CAPT_ATT_FLAG_RANGE_EXP2) Then
            step2 = 2
            lpsStep = 1
        Else
            lpsStep = CInt(vStep)
        End If

        m_bMultiLocked = False
        Dim lpsminValue, lpsmaxValue As Integer
        '-- per semplificare il codice, nella versione lineare lpsoption viene interpretato cajme una tabella monodimensionale
        If 0 = (eFlagsRange And mcCaptAttRangeFlags.MC_CAPT_ATT_FLAG_RANGE_LOCKED) Then
            ' Unlocked ranges give the Y bounds in element 1; locked ranges reuse the X bounds for
            ' Y.
            lpsminValue = CInt(vMin(1))
            lpsmaxValue = CInt(vMax(1))
        Else
            m_bMultiLocked = True
        End If

        Dim j As Integer
        Dim iPrevX As Integer, iPrevY As Integer
        If m_bMultiLocked Then
            ' Locked mode: each step yields one bin used for both axes, so both support arrays get
            ' the same gaps.
            For j = CInt(vMin(0)) To CInt(vMax(0)) Step lpsStep
                If bIsTable Then
                    iValue = CInt(vTableVal(0, j))
                    iOtherValue = CInt(vTableVal(1, j))
                ElseIf step2 <> 0 Then
                    iValue = CInt(step2 ^ j)
                    iOtherValue = CInt(step2 ^ j)
                Else
                    iValue = j
                    iOtherValue = j
                End If
                vBin = {j, j}
                lpsSupport = vBin

                ' The first pass sets lpsMinSupport, which the gap clearing below needs as its
                ' index base.
                If j = vMin(0) Then
                    vBin = {iValue, iOtherValue}
                    lpsMinSupport = vBin
                    m_MinXBin = iValue
                    m_MinYBin = iOtherValue
                ElseIf j = vMax(0) Then
                    vBin = {iValue, iOtherValue}
                    lpsMaxSupport = vBin
                    m_MaxXBin = iValue
                    m_MaxYBin = iOtherValue
                End If
                ' Linear example: min 1, step 2 gives bins 1, 3, 5; at bin 3 the loop runs from
                ' index 1 to 1, clearing bin 2.
                If j <> vMin(0) Then
                    '-- Gestione Min/Max 
                    If iValue - iPrevX > 1 Then
                        '-- Elimina tutti gli elementi tra Value_avg e IndexMin incluso se
                        '-- incontra un "false" senza altri true intermedi
                        For i = iValue - lpsMinSupport(0) - 1 To iPrevX - lpsMinSupport(0) + 1 Step -1
                            ' With minimum exponent 0 (value 1), j = 3 gives 8 after 4, so indices
                            ' 4 to 6 (values 5 to 7) are cleared and indices 3 and 7 (values 4 and
                            ' 8) stay.
                            m_BinXSupport(i) = False
                            m_BinYSupport(i) = False
                        Next
                        '-- Questa ottimizzazione toglie alcune inizializzazioni al loop successivo
                    End If
                End If
                ' Remembers this bin so the next step can measure the gap.
                iPrevX = iValue
            Next j
        Else
            Dim k As Integer
            Dim yValue As Integer
            ' Unlocked mode walks every X and Y pair; Y gaps are recomputed for each X but come
            ' out the same each time.
            For j = CInt(vMin(0)) To CInt(vMax(0)) Step lpsStep
                For k = lpsminValue To lpsmaxValue Step lpsStep
                    If bIsTable Then
                        iValue = CInt(vTableVal(0, j))
                        yValue = CInt(vTableVal(1, k))
                    ElseIf step2 <> 0 Then
                        iValue = CInt(step2 ^ j)
                        yValue = CInt(step2 ^ k)
                    Else
                        iValue = j
                        yValue = k
                    End If
                    vBin = {j, k}
                    lpsSupport = vBin

                    ' Min is taken only at the first pair and max only at the last, so the spinner
                    ' limits are the range's corner values.
                    If (j = vMin(0)) And (k = lpsminValue) Then
                        vBin = {iValue, yValue}
                        lpsMinSupport = vBin
                        m_MinXBin = iValue
                        m_MinYBin = yValue
                    ElseIf (j = vMax(0)) And (k = lpsmaxValue) Then
                        vBin = {iValue, yValue}
                        lpsMaxSupport = vBin
                        m_MaxXBin = iValue
                        m_MaxYBin = yValue
                    ElseIf k <> lpsminValue Then
                        '-- Gestione Min/Max 
                        If yValue - iPrevY > 1 Then
                            '-- Elimina tutti gli elementi tra Value_avg e IndexMin incluso se
                            '-- incontra un "false" senza altri true intermedi
                            For i = yValue - lpsMinSupport(1) - 1 To iPrevY - lpsMinSupport(1) + 1 Step -1
                                ' Indexes are offsets from the Y minimum in lpsMinSupport(1), set
                                ' on the very first pair.
                                m_BinYSupport(i) = False
                            Next
                            '-- Questa ottimizzazione toglie alcune inizializzazioni al loop successivo
                        End If
                    End If
                    ' Carries across the end of the k loop, but the check on k skips the gap test
                    ' at the start of each new column.
                    iPrevY = yValue
                Next k
                '-- Gestione Min/Max 
                If j <> vMin(0) AndAlso iValue - iPrevX > 1 Then
                    '-- Elimina tutti gli elementi tra Value_avg e IndexMin incluso se
                    '-- incontra un "false" senza altri true intermedi
                    For i = iValue - lpsMinSupport(0) - 1 To iPrevX - lpsMinSupport(0) + 1 Step -1
                        ' iValue still holds this column's X bin after the k loop, so X gaps are
                        ' cleared once per column.
                        m_BinXSupport(i) = False
                    Next
                    '-- Questa ottimizzazione toglie alcune inizializzazioni al loop successivo
                End If
                iPrevX = iValue
            Next j
        End If

        ' The spinners' limits come straight from the first and last bins, so gaps inside remain
        ' reachable and are handled by CheckSupportValue.
        McNumUpDnBinX.Minimum = lpsMinSupport(0)
        McNumUpDnBinY.Minimum = lpsMinSupport(1)
        McNumUpDnBinX.Maximum = lpsMaxSupport(0)
        McNumUpDnBinY.Maximum = lpsMaxSupport(1)

        Return bRet

    End Function

    ''' <summary>
    ''' Snaps iValue to a supported bin, searching in the direction the user moved (up if iValue is
    ''' above iCurrent, else down). Example with bins 1, 2, 4, 8: moving from 4 to 5 checks indexes
    ''' 4, 5, 6 and stops at 7, giving 8; moving from 8 to 7 checks 6, 5, 4 and stops at 3, giving
    ''' 4.
    ''' </summary>
    Private Function CheckSupportValue(ByVal iValue As Integer, _
    ByVal iCurrent As Integer, _
    ByVal lpsOption() As Boolean, _
    ByVal iMin As Integer, _
    ByVal iMax As Integer) As Integer

        Dim iIndex As Integer
        Dim iOldValue As Integer
        Dim iBins As Integer
        Dim bIncreasing As Boolean

        iOldValue = iValue

        iBins = iMax - iMin + 1
        iIndex = iValue - iMin

        bIncreasing = (iValue > iCurrent)

        ' Steps until it finds a supported entry or leaves the range of indexes.
        While Not lpsOption(iIndex) And iIndex < 4096 And iIndex >= 0 And iIndex < iBins
            If bIncreasing Then
                iIndex = iIndex + 1
            Else
                iIndex = iIndex - 1
            End If
        End While

        iValue = iIndex + iMin

        ' Ran past the top: keep the requested bin if it is supported, otherwise scan down from
        ' the last index for the highest supported bin.
        If iValue > iMax Then
            iIndex = iOldValue - iMin
            If lpsOption(iIndex) = False Then
                For iIndex = iBins - 1 To 0 + (iIndex > 0 And 1) Step -1
                    If lpsOption(iIndex) Then
                        Exit For
                    End If
                Next iIndex
                iValue = iIndex + iMin
            Else
                Return iOldValue
            End If
        ElseIf iValue < iMin Then
            ' Ran below the bottom: keep the requested bin if it is supported, otherwise scan up
            ' from index 0 for the lowest supported bin.
            iIndex = iOldValue - iMin
            If Not lpsOption(iIndex) Then
                For iIndex = 0 To iBins
                    If lpsOption(iIndex) Then
                        Exit For
                    End If
                Next iIndex
                iValue = iIndex + iMin
            Else
                Return iOldValue
            End If
        End If

        CheckSupportValue = iValue

    End Function

    ''' <summary>
    ''' Snaps the X spinner's new value, writes it back and records it; with locked ranges the Y
    ''' spinner is set to match.
    ''' </summary>
    Private Sub McNumUpDnBinX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumUpDnBinX.ValueChanged

        If Not m_bIgnoreControls Then

            Dim iValNew As Integer

            iValNew = CheckSupportValue(CInt(McNumUpDnBinX.Value), m_CurrentBin(0), m_BinXSupport, m_MinXBin, m_MaxXBin)
            McNumUpDnBinX.Value = CDbl(iValNew)
            m_CurrentBin(0) = iValNew

            If m_bMultiLocked Then
                ' The flag stops the other spinner's handler from re-checking and copying the
                ' value back.
                m_bIgnoreControls = True
                McNumUpDnBinY.Value = CDbl(iValNew)
                m_CurrentBin(1) = iValNew
                m_bIgnoreControls = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same as the X handler, with the axes swapped.
    ''' </summary>
    Private Sub McNumUpDnBinY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumUpDnBinY.ValueChanged

        If Not m_bIgnoreControls Then

            Dim iValNew As Integer


            iValNew = CheckSupportValue(CInt(McNumUpDnBinY.Value), m_CurrentBin(1), m_BinYSupport, m_MinYBin, m_MaxYBin)
            McNumUpDnBinY.Value = CDbl(iValNew)
            m_CurrentBin(1) = iValNew

            If m_bMultiLocked Then
                m_bIgnoreControls = True
                McNumUpDnBinX.Value = CDbl(iValNew)
                m_CurrentBin(0) = iValNew
                m_bIgnoreControls = False
            End If

        End If

    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Tag already references m_CurrentBin; assigning it again leaves the chosen pair for the
        ' caller.
        _dialog.Tag = m_CurrentBin
        _dialog.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' -1,-1 in Tag tells the caller that no binning was chosen.
        m_CurrentBin(0) = -1
        m_CurrentBin(1) = -1
        _dialog.Tag = m_CurrentBin
        _dialog.Close()
    End Sub
End Class
