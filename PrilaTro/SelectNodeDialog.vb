' Lists the live remote nodes of a device in a drop-down and returns the one the user picks.
' SetNodes takes 32-bit status words, splits each into eight 4-bit nibbles, and has DeviceNode
' decode every nibble into a node's liveness and type. Only live nodes are bound to the combo box,
' and the selection is kept by node index across refreshes. Refresh sends "?CL" to Device; OK
' stores the chosen index in SelectedNode and closes with DialogResult.OK.
Imports System.ComponentModel
Imports PrilaTro.DeviceHelpers

Public Class SelectNodeDialog
    ''' <summary>
    ''' One node decoded from a single nibble; ToString supplies the text shown in the combo box.
    ''' </summary>
    Private Class DeviceNode
        Public Property Index As Integer
        Public Property Type As String
        Public Property IsLive As Boolean
        Public Sub New(ByVal nodeIndex As Integer, ByVal bit0 As Boolean, ByVal bit1 As Boolean, ByVal bit2 As Boolean, ByVal bit3 As Boolean)
            SetValue(nodeIndex, bit0, bit1, bit2, bit3)
        End Sub

        Public Sub New(nodeIndex As Integer, b As Byte, highBits As Boolean)
            ' Shifts the high nibble down so bits 0-3 always test the intended nibble, e.g. &H35
            ' with highBits gives 3, so bit0 and bit1 are set.
            If highBits Then b = b >> 4

            Dim bit0 = (b And &H1) <> 0
            Dim bit1 = (b And &H2) <> 0
            Dim bit2 = (b And &H4) <> 0
            Dim bit3 = (b And &H8) <> 0

            SetValue(nodeIndex, bit0, bit1, bit2, bit3)
        End Sub

        ''' <summary>
        ''' bit0 marks the node live; bit2 and bit1 pick the type: 0/0 RobotARM, 0/1 MagSensor, 1/0
        ''' RIOX, and 1/1 stays "Unknown". bit3 is not read.
        ''' </summary>
        Public Sub SetValue(ByVal nodeIndex As Integer, ByVal bit0 As Boolean, ByVal bit1 As Boolean, ByVal bit2 As Boolean, ByVal bit3 As Boolean)
            Me.Index = nodeIndex
            Me.IsLive = bit0
            Me.Type = "Unknown"
            If Not bit2 Then
                'Robot ARM
                If Not bit1 Then
                    Me.Type = "RobotARM"
                Else
                    'Mag sensor
                    Me.Type = "MagSensor"
                End If
            Else
                'RIOX
                If Not bit1 Then
                    Me.Type = "RIOX"
                Else

                End If
            End If
        End Sub

        Public Overrides Function ToString() As String
            ' Index is shown as two hex digits, e.g. 10 becomes "0A - RIOX".
            Return String.Format("{0:X2} - {1}", Index, Type)
        End Function
    End Class

    <Browsable(False)>
    Public Property Device As RoboRunDevice
    ''' <summary>
    ''' Stays -1 until OK is pressed with a node selected.
    ''' </summary>
    Public Property SelectedNode As Integer

    Public Sub New()
        InitializeComponent()
        SelectedNode = -1
    End Sub

    ''' <summary>
    ''' Entry x covers nodes x*8 to x*8+7; an entry with no value is skipped, so its nodes are
    ''' absent while later entries keep their numbering.
    ''' </summary>
    Public Sub SetNodes(ByVal list As List(Of UInt32?))
        Dim dnList As New List(Of DeviceNode)
        For x = 0 To list.Count - 1
            If Not list(x).HasValue Then Continue For

            ' BitConverter uses machine byte order; on little-endian b(0) is the lowest byte. E.g.
            ' value &H1 at x=1 gives b(0)=&H01, so node 8 is live with type RobotARM.
            Dim b = BitConverter.GetBytes(list(x).Value)

            Dim node0 = New DeviceNode(x * 8, b(0), False)
            Dim node1 = New DeviceNode(x * 8 + 1, b(0), True)
            Dim node2 = New DeviceNode(x * 8 + 2, b(1), False)
            Dim node3 = New DeviceNode(x * 8 + 3, b(1), True)
            Dim node4 = New DeviceNode(x * 8 + 4, b(2), False)
            Dim node5 = New DeviceNode(x * 8 + 5, b(2), True)
            Dim node6 = New DeviceNode(x * 8 + 6, b(3), False)
            Dim node7 = New DeviceNode(x * 8 + 7, b(3), True)

            If node0.IsLive Then dnList.Add(node0)
            If node1.IsLive Then dnList.Add(node1)
            If node2.IsLive Then dnList.Add(node2)
            If node3.IsLive Then dnList.Add(node3)
            If node4.IsLive Then dnList.Add(node4)
            If node5.IsLive Then dnList.Add(node5)
            If node6.IsLive Then dnList.Add(node6)
            If node7.IsLive Then dnList.Add(node7)
        Next

        ' Prefers the current combo selection over the earlier SelectedNode, so a refresh keeps
        ' the same node selected by its index.
        Dim selectedNodeIndex = SelectedNode
        If ddlRemoteNode.SelectedItem IsNot Nothing Then
            selectedNodeIndex = DirectCast(ddlRemoteNode.SelectedItem, DeviceNode).Index
        End If
        Dim matchingNode As DeviceNode = Nothing
        For Each node In dnList
            If node.Index = selectedNodeIndex Then
                matchingNode = node
                Exit For
            End If
        Next

        ' Rebinding resets the selection, so the match is assigned afterwards; with no match,
        ' Nothing is assigned.
        ddlRemoteNode.DataSource = dnList
        ddlRemoteNode.SelectedItem = matchingNode
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Only sends the query; this handler does not update the list itself.
        Device.SendCommand("?CL")
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' OK does nothing while no node is selected.
        If ddlRemoteNode.SelectedItem Is Nothing Then Return

        Me.SelectedNode = DirectCast(ddlRemoteNode.SelectedItem, DeviceNode).Index
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ddlRemoteNode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlRemoteNode.SelectedIndexChanged
        ' Keeps OK enabled only while a node is selected.
        btnOk.Enabled = (ddlRemoteNode.SelectedIndex >= 0)
    End Sub
End Class
