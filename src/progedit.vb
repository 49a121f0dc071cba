' Keeps a multicast text box in a fixed dotted layout of four three-character octets, with one
' character always selected so that each keystroke overwrites one character. The key-up handler
' repairs the text after each key: it restores dots, caps an octet at 255 and turns stray
' characters into 0. The mouse handlers restore the one-character selection. The form also
' declares enums and structures for channels, channel trees, language streams and storage file
' headers, which nest: channel info holds an ID structure and an array of TLngStream, tree info
' holds an array of tree IDs, and the tree header holds filter items. A separate
' ListViewColumnSorter compares two ListViewItems by the text of one column, case-insensitively,
' and keeps, flips or cancels the result according to the chosen sort order.
Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The text is expected to look like ddd.ddd.ddd.ddd: 15 characters with dots at 1-based
    ''' positions 4, 8 and 12. The key handler reads each octet as three fixed characters, so the
    ''' layout must keep exactly that width.
    ''' </summary>
    Friend WithEvents t_MultiCast As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs after the key has already changed the text, so it repairs the result instead of
    ''' blocking input. The caret position it reads, counted from 0, equals the 1-based index of the
    ''' character just typed.
    ''' </summary>
    Private Sub t_MultiCast_Keyup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles t_MultiCast.KeyUp
        ' With the caret at 0 nothing precedes it, and the Mid$ calls below would get a start of 0
        ' or a length of -1 and throw, so the handler stops early.
        If t_MultiCast.SelectionStart = 0 Then Return
        ' Assigning Text moves the caret back to the start, so the position is saved here and
        ' put back after every rewrite below, before the caret is read again.
        Dim posi As Integer = t_MultiCast.SelectionStart
        ' KeyValue is held as Object, so the range test below is evaluated late-bound. Codes 48 to
        ' 57 are the top-row digit keys, and number-pad keys take the other branch, where a digit
        ' already in the text is left as it is.
        Dim key As Object = e.KeyValue
        If t_MultiCast.SelectionStart = 4 Or t_MultiCast.SelectionStart = 8 Or t_MultiCast.SelectionStart = 12 Then
            t_MultiCast.Text = Mid$(t_MultiCast.Text, 1, t_MultiCast.SelectionStart - 1) & "." & Mid$(t_MultiCast.Text, t_MultiCast.SelectionStart + 1)
            t_MultiCast.SelectionStart = posi
        End If
        If (key >= 48 And key <= 57) Then
            If (0 < t_MultiCast.SelectionStart And t_MultiCast.SelectionStart < 4) Then
                If (CDbl(Mid$(t_MultiCast.Text, 1, 3)) > 255) Then
                    t_MultiCast.Text = "255" & Mid$(t_MultiCast.Text, 4)
                End If
            ElseIf (4 < t_MultiCast.SelectionStart And t_MultiCast.SelectionStart < 8) Then
                If (CDbl(Mid$(t_MultiCast.Text, 5, 3)) > 255) Then
                    t_MultiCast.Text = Mid$(t_MultiCast.Text, 1, 4) & "255" & Mid$(t_MultiCast.Text, 8)
                End If
            ElseIf (8 < t_MultiCast.SelectionStart And t_MultiCast.SelectionStart < 12) Then
                If (CDbl(Mid$(t_MultiCast.Text, 9, 3)) > 255) Then
                    t_MultiCast.Text = Mid$(t_MultiCast.Text, 1, 8) & "255" & Mid$(t_MultiCast.Text, 12)
                End If
            ElseIf (12 < t_MultiCast.SelectionStart And t_MultiCast.SelectionStart < 16) Then
                If (CDbl(Mid$(t_MultiCast.Text, 13, 3)) > 255) Then
                    ' The last octet is rebuilt with nothing after character 15, so this path
                    ' never leaves text beyond the fixed width.
                    t_MultiCast.Text = Mid$(t_MultiCast.Text, 1, 12) & "255"
                End If
            End If
        Else
            ' A non-digit key at a dot position keeps the dot there rather than turning it into
            ' a 0 like the current character below.
            If t_MultiCast.SelectionStart = 4 Or t_MultiCast.SelectionStart = 8 Or t_MultiCast.SelectionStart = 12 Then
                t_MultiCast.Text = Mid$(t_MultiCast.Text, 1, t_MultiCast.SelectionStart - 1) & "." & Mid(t_MultiCast.Text, t_MultiCast.SelectionStart + 1)
            ElseIf Asc(Mid$(t_MultiCast.Text, t_MultiCast.SelectionStart, 1)) < 48 Or Asc(Mid$(t_MultiCast.Text, t_MultiCast.SelectionStart, 1)) > 57 Then
                t_MultiCast.Text = Mid$(t_MultiCast.Text, 1, t_MultiCast.SelectionStart - 1) & "0" & Mid(t_MultiCast.Text, t_MultiCast.SelectionStart + 1)
            End If
        End If
        t_MultiCast.SelectionStart = posi
        ' When the character after the caret is a dot, the caret steps over it so the selection
        ' lands on the first digit of the next octet. For example, after the third digit of the
        ' first octet the caret is 3, character 4 is the dot, and the caret moves to 4.
        If Mid$(t_MultiCast.Text, t_MultiCast.SelectionStart + 1, 1) = "." Then
            t_MultiCast.SelectionStart = t_MultiCast.SelectionStart + 1
        End If
        ' Selecting exactly one character makes the next key replace it instead of inserting,
        ' which keeps the text at its fixed length and the dots in place.
        t_MultiCast.SelectionLength = 1
    End Sub

    ''' <summary>
    ''' Clicking sets the caret, and the one-character selection made here keeps typing in overwrite
    ''' mode wherever the user clicks.
    ''' </summary>
    Private Sub t_MultiCast_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles t_MultiCast.MouseDown
        t_MultiCast.SelectionLength = 1
    End Sub

    Private Sub t_MultiCast_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles t_MultiCast.MouseUp
        ' Mouse-up runs after any drag, so a longer selection is cut back to the single character
        ' at its start.
        t_MultiCast.SelectionLength = 1
    End Sub

    Private Sub bt_VerConverterLabelTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_VerConverterLabelTree.Click
        checkProgDVB_Version(True)
    End Sub

    Public Enum ACTION_TYPE As Integer
        ''' <summary>
        ''' Value 0, which is also what m_Action holds in a new TChannelInfoStruct or
        ''' TChannelTreeInfoStructErrror, means no action.
        ''' </summary>
        [NULL] = 0
        ADD = 1
        REPLACE = 2
        REMOVE = 3
    End Enum

    Public Enum FEC_TYPE As Integer
        ''' <summary>
        ''' AUT is 0, so an unset m_FEC reads as automatic. The remaining members number the code
        ''' rates 1/2 to 9/10 as 1 to 9.
        ''' </summary>
        AUT = 0
        FEC_1_2 = 1
        FEC_2_3 = 2
        FEC_3_4 = 3
        FEC_4_5 = 4
        FEC_5_6 = 5
        FEC_6_7 = 6
        FEC_7_8 = 7
        FEC_8_9 = 8
        FEC_9_10 = 9
    End Enum

    Public Enum GROUP_TYPE As Integer
        GT_SAT_NAME = 0
        GT_NETWORK_NAME = 1
        GT_PROV_NAME = 2
        GT_TRANSPONDER = 3
        GT_NONE = 4
    End Enum

    Public Enum LIST_TYPE As Integer
        LT_NULL = -1
        LT_FAVORITES = 0
        LT_DYNAMIC = 1
    End Enum

    Public Enum NodeType As Integer
        ''' <summary>
        ''' The members run from 3 down to 1, so 0, the value of NodeType in a new SelNode, matches
        ''' none of them.
        ''' </summary>
        Channel = 3
        Favorite = 2
        Bouquet = 1
    End Enum

    Public Enum POLAR_TYPE As Integer
        HORIZONTAL = 0
        VERTICAL = 1
        LEFT = 2
        RIGHT = 3
        UNKNOWN = 4
    End Enum

    Public Enum SERVICESTATUS As Integer
        ''' <summary>
        ''' Free and crypted variants alternate, so among the first six values an odd number means
        ''' crypted; for example, RADIO_CRYPTED is 3. UNKNOWN (6) is outside that pairing.
        ''' </summary>
        VIDEO_FREE = 0
        VIDEO_CRYPTED = 1
        RADIO_FREE = 2
        RADIO_CRYPTED = 3
        DATA_FREE = 4
        DATA_CRYPTED = 5
        UNKNOWN = 6
    End Enum

    Public Enum SERVICE_TYPE As Integer
        ''' <summary>
        ''' Every value from 0 to 127 has a member, with unnamed codes given UNKNOWN_RESERVED_
        ''' names, so any number in that range casts to a named value.
        ''' </summary>
        RESERVED = 0
        DIGITAL_TELEVISION_SERVICE = 1
        DIGITAL_RADIO_SOUND_SERVICE = 2
        TELETEXT_SERVICE = 3
        NVOD_REFERENCE_SERVICE = 4
        NVOD_TIME_SHIFTED_SERVICE = 5
        MOSAIC_SERVICE = 6
        PAL_CODED_SIGNAL = 7
        SECAM_CODED_SIGNAL = 8
        D_D2_MAC = 9
        FM_RADIO = 10
        NTSC_CODED_SIGNAL = 11
        DATA_BROADCAST_SERVICE = 12
        UNKNOWN_RESERVED_0013 = 13
        COMMON_INTERFACE_RESERVED = 14
        RCS_MAP = 15
        RCS_FLS = 16
        DVB_MHP_SERVICE = 17
        UNKNOWN_RESERVED_0018 = 18
        UNKNOWN_RESERVED_0019 = 19
        UNKNOWN_RESERVED_0020 = 20
        UNKNOWN_RESERVED_0021 = 21
        UNKNOWN_RESERVED_0022 = 22
        UNKNOWN_RESERVED_0023 = 23
        UNKNOWN_RESERVED_0024 = 24
        UNKNOWN_RESERVED_0025 = 25
        UNKNOWN_RESERVED_0026 = 26
        UNKNOWN_RESERVED_0027 = 27
        UNKNOWN_RESERVED_0028 = 28
        UNKNOWN_RESERVED_0029 = 29
        UNKNOWN_RESERVED_0030 = 30
        UNKNOWN_RESERVED_0031 = 31
        UNKNOWN_RESERVED_0032 = 32
        UNKNOWN_RESERVED_0033 = 33
        UNKNOWN_RESERVED_0034 = 34
        UNKNOWN_RESERVED_0035 = 35
        UNKNOWN_RESERVED_0036 = 36
        UNKNOWN_RESERVED_0037 = 37
        UNKNOWN_RESERVED_0038 = 38
        UNKNOWN_RESERVED_0039 = 39
        UNKNOWN_RESERVED_0040 = 40
        UNKNOWN_RESERVED_0041 = 41
        UNKNOWN_RESERVED_0042 = 42
        UNKNOWN_RESERVED_0043 = 43
        UNKNOWN_RESERVED_0044 = 44
        UNKNOWN_RESERVED_0045 = 45
        UNKNOWN_RESERVED_0046 = 46
        UNKNOWN_RESERVED_0047 = 47
        UNKNOWN_RESERVED_0048 = 48
        UNKNOWN_RESERVED_0049 = 49
        UNKNOWN_RESERVED_0050 = 50
        UNKNOWN_RESERVED_0051 = 51
        UNKNOWN_RESERVED_0052 = 52
        UNKNOWN_RESERVED_0053 = 53
        UNKNOWN_RESERVED_0054 = 54
        UNKNOWN_RESERVED_0055 = 55
        UNKNOWN_RESERVED_0056 = 56
        UNKNOWN_RESERVED_0057 = 57
        UNKNOWN_RESERVED_0058 = 58
        UNKNOWN_RESERVED_0059 = 59
        UNKNOWN_RESERVED_0060 = 60
        UNKNOWN_RESERVED_0061 = 61
        UNKNOWN_RESERVED_0062 = 62
        UNKNOWN_RESERVED_0063 = 63
        UNKNOWN_RESERVED_0064 = 64
        UNKNOWN_RESERVED_0065 = 65
        UNKNOWN_RESERVED_0066 = 66
        UNKNOWN_RESERVED_0067 = 67
        UNKNOWN_RESERVED_0068 = 68
        UNKNOWN_RESERVED_0069 = 69
        UNKNOWN_RESERVED_0070 = 70
        UNKNOWN_RESERVED_0071 = 71
        UNKNOWN_RESERVED_0072 = 72
        UNKNOWN_RESERVED_0073 = 73
        UNKNOWN_RESERVED_0074 = 74
        UNKNOWN_RESERVED_0075 = 75
        UNKNOWN_RESERVED_0076 = 76
        UNKNOWN_RESERVED_0077 = 77
        UNKNOWN_RESERVED_0078 = 78
        UNKNOWN_RESERVED_0079 = 79
        UNKNOWN_RESERVED_0080 = 80
        UNKNOWN_RESERVED_0081 = 81
        UNKNOWN_RESERVED_0082 = 82
        UNKNOWN_RESERVED_0083 = 83
        UNKNOWN_RESERVED_0084 = 84
        UNKNOWN_RESERVED_0085 = 85
        UNKNOWN_RESERVED_0086 = 86
        UNKNOWN_RESERVED_0087 = 87
        UNKNOWN_RESERVED_0088 = 88
        UNKNOWN_RESERVED_0089 = 89
        UNKNOWN_RESERVED_0090 = 90
        UNKNOWN_RESERVED_0091 = 91
        UNKNOWN_RESERVED_0092 = 92
        UNKNOWN_RESERVED_0093 = 93
        UNKNOWN_RESERVED_0094 = 94
        UNKNOWN_RESERVED_0095 = 95
        UNKNOWN_RESERVED_0096 = 96
        UNKNOWN_RESERVED_0097 = 97
        UNKNOWN_RESERVED_0098 = 98
        UNKNOWN_RESERVED_0099 = 99
        UNKNOWN_RESERVED_0100 = 100
        UNKNOWN_RESERVED_0101 = 101
        UNKNOWN_RESERVED_0102 = 102
        UNKNOWN_RESERVED_0103 = 103
        UNKNOWN_RESERVED_0104 = 104
        UNKNOWN_RESERVED_0105 = 105
        UNKNOWN_RESERVED_0106 = 106
        UNKNOWN_RESERVED_0107 = 107
        UNKNOWN_RESERVED_0108 = 108
        UNKNOWN_RESERVED_0109 = 109
        UNKNOWN_RESERVED_0110 = 110
        UNKNOWN_RESERVED_0111 = 111
        UNKNOWN_RESERVED_0112 = 112
        UNKNOWN_RESERVED_0113 = 113
        UNKNOWN_RESERVED_0114 = 114
        UNKNOWN_RESERVED_0115 = 115
        UNKNOWN_RESERVED_0116 = 116
        UNKNOWN_RESERVED_0117 = 117
        UNKNOWN_RESERVED_0118 = 118
        UNKNOWN_RESERVED_0119 = 119
        UNKNOWN_RESERVED_0120 = 120
        UNKNOWN_RESERVED_0121 = 121
        UNKNOWN_RESERVED_0122 = 122
        UNKNOWN_RESERVED_0123 = 123
        UNKNOWN_RESERVED_0124 = 124
        UNKNOWN_RESERVED_0125 = 125
        UNKNOWN_RESERVED_0126 = 126
        UNKNOWN_RESERVED_0127 = 127
        ''' <summary>
        ''' From 128 up only selected codes are named, leaving gaps such as 131 to 169. A cast from
        ''' one of those numbers still succeeds, but ToString returns just the number.
        ''' </summary>
        DOWNLOAD = 128
        DOWNLOAD1 = 129
        DOWNLOAD2 = 130
        DOWNLOAD3 = 170
        DOWNLOAD4 = 171
        ZDF_DIGITEXT = 177
        DATA = 178
        PREMIERE_SPORT_INTERACTIVE = 179
        DATA1 = 193
        KIOSQUE = 195
        RADIO = 197
        RADIO1 = 198
    End Enum

    Public Enum SORT_TYPE As Integer
        ST_UNSORT = -1
        ST_CAPTION = 0
        ST_NUMBER = 1
        ST_TYPE = 2
    End Enum

    Public Structure SelNode
        Public selected_channel As Integer
        Public selected_node_2 As Integer
        Public selected_node_1 As Integer
        Public NodeType As form_progedit.NodeType
    End Structure

    ''' <summary>
    ''' Its eight fields are in the same order as the first eight of TChannelTreeIDStruct, which
    ''' adds device and multicast fields after them, so copying between the two must go field by
    ''' field.
    ''' </summary>
    Public Structure TChannelIDStruct
        Public m_ChannelNameInTree As String
        Public m_TID As UInteger
        Public m_SID As UInteger
        Public m_SatPosition As UShort
        Public m_LNB As UShort
        Public m_NID As UInteger
        Public m_PCR As UShort
        Public m_Freq As Integer
    End Structure

    Public Structure TChannelInfoStruct
        Public m_StructSize As Integer
        ''' <summary>
        ''' Holds the channel's identity as a nested structure, so changing an ID field means
        ''' reading m_ID, changing it and writing it back, because the structure is a value type.
        ''' </summary>
        Public m_ID As form_progedit.TChannelIDStruct
        Public m_ServiceStatus As form_progedit.SERVICESTATUS
        Public m_Crypted As Byte
        Public m_Caption As String
        Public m_ServiceLabel As String
        Public m_ProviderLabel As String
        Public m_NetworkName As String
        Public m_VideoPid As UShort
        Public m_TeletextPid As UShort
        Public m_AC3_PID As UShort
        Public m_PMT_PID As UShort
        Public m_ECM_PID As UShort
        ''' <summary>
        ''' The array length and m_LngStreamCount are kept apart, and a Byte count cannot go above
        ''' 255. Assigning the whole structure copies this array and m_Prog only by reference, so
        ''' two copies share the same elements.
        ''' </summary>
        Public m_LngStreams As form_progedit.TLngStream()
        Public m_LngStreamCount As Byte
        Public m_CurrentAudio As Byte
        Public m_CurrentSubtitle As Char
        Public m_ChannelMask As Byte
        Public m_SybleRate As Integer
        Public m_Qam As UInteger
        Public m_Quality As Byte
        Public m_Action As form_progedit.ACTION_TYPE
        Public m_ChInTree As String
        Public m_FEC As form_progedit.FEC_TYPE
        Public m_Polar As form_progedit.POLAR_TYPE
        Public m_Service_Type As form_progedit.SERVICE_TYPE
        Public m_Service_Type_CALC As Short
        Public m_Level As Byte
        Public m_ChannelNumber As Integer
        Public m_IsCanUpdate As Boolean
        Public m_Ratio As UInteger
        Public m_bAdultChannel As Boolean
        Public m_bIsAvcVideo As Boolean
        Public m_UnusedFlags1 As UShort
        Public m_bIsDVB_S2 As Boolean
        Public m_DeviceID_m_SubID As UInteger
        Public m_DeviceID_m_Type As UShort
        Public m_DeviceID_m_DllID As String
        ''' <summary>
        ''' Four Bytes, each from 0 to 255, the same range the multicast text box caps each octet
        ''' to. m_Port follows only in this structure, not in TChannelTreeIDStruct.
        ''' </summary>
        Public m_MulticastGroup1 As Byte
        Public m_MulticastGroup2 As Byte
        Public m_MulticastGroup3 As Byte
        Public m_MulticastGroup4 As Byte
        Public m_Port As UShort
        Public m_Prog As Byte()
    End Structure

    Public Structure TChannelTreeIDStruct
        Public m_ChannelNameInTree As String
        Public m_TID As UInteger
        Public m_SID As UInteger
        Public m_SatPosition As UShort
        Public m_LNB As UShort
        Public m_NID As UInteger
        Public m_PCR As UShort
        Public m_Freq As Integer
        ''' <summary>
        ''' From here on the fields extend the identity with device and multicast data. Unlike
        ''' TChannelInfoStruct, there is no port field.
        ''' </summary>
        Public m_DeviceID_m_SubID As UInteger
        Public m_DeviceID_m_Type As UShort
        Public m_DeviceID_m_DllID As String
        Public m_MulticastGroup1 As Byte
        Public m_MulticastGroup2 As Byte
        Public m_MulticastGroup3 As Byte
        Public m_MulticastGroup4 As Byte
    End Structure

    Public Structure TChannelTreeInfoStruct
        Public m_ChannelNumber As Integer
        Public m_StructSize As Integer
        Public m_StructSizePerFolder As Integer
        Public m_StructSizePerChannel As Integer
        Public m_Caption As String
        ''' <summary>
        ''' m_ChannelsCount is held apart from the m_ChannelsInTree array, so code that fills one
        ''' must update the other.
        ''' </summary>
        Public m_ChannelsCount As Integer
        Public m_ChannelsInTree As form_progedit.TChannelTreeIDStruct()
        Public m_Prog As Byte()
    End Structure

    Public Structure TChannelTreeInfoStructErrror
        ''' <summary>
        ''' Holds two channels side by side. Number, caption, LNB, frequency, SID, TID, NID and PCR
        ''' each appear under _Left and _Right suffixes, while the device, FEC, action, tree and
        ''' service-type fields appear once for the pair.
        ''' </summary>
        Public m_Items As Integer
        Public m_Number_Left As Integer
        Public m_Caption_Left As String
        Public m_LNB_Left As UShort
        Public m_Freq_Left As Integer
        Public m_SID_Left As UInteger
        Public m_TID_Left As UInteger
        Public m_NID_Left As UInteger
        Public m_PCR_Left As UShort
        Public m_Number_Right As Integer
        Public m_Caption_Right As String
        Public m_LNB_Right As UShort
        Public m_Freq_Right As Integer
        Public m_SID_Right As UInteger
        Public m_TID_Right As UInteger
        Public m_NID_Right As UInteger
        Public m_PCR_Right As UShort
        Public m_DeviceID_m_SubID As UInteger
        Public m_DeviceID_m_Type As UShort
        Public m_DeviceID_m_DllID As String
        Public m_FEC As form_progedit.FEC_TYPE
        Public m_Action As form_progedit.ACTION_TYPE
        Public m_ChInTree As String
        Public m_Service_Type As form_progedit.SERVICE_TYPE
    End Structure

    Public Structure TLngStream
        Public m_StreamType As Char
        Public m_SubType As Byte
        Public m_Language As String
        Public m_compostion_page_id_PageNumber As Integer
        Public m_ancillary_page_id_MagazineNumber As Integer
        Public m_Pid As Integer
    End Structure

    Public Structure TStorageFileHeader
        Public m_ID As UInteger
        Public m_Version As UInteger
        Public m_HeaderSize As UInteger
        Public m_FileLength As UInteger
        Public m_ItemCount As UInteger
    End Structure

    Public Structure TStorageTreeFileHeader
        ''' <summary>
        ''' Begins with the same five UInteger fields, in the same order, as TStorageFileHeader and
        ''' then adds list settings. The Integer array m_SatPosition differs in type from the UShort
        ''' m_SatPosition of the channel structures.
        ''' </summary>
        Public m_ID As UInteger
        Public m_Version As UInteger
        Public m_HeaderSize As UInteger
        Public m_FileLength As UInteger
        Public m_ItemCount As UInteger
        Public m_bRequestForDelete As Boolean
        ''' <summary>
        ''' A new header holds 0 here, which is LT_FAVORITES, not LT_NULL.
        ''' </summary>
        Public m_Type As form_progedit.LIST_TYPE
        Public m_ChannelTypes As Boolean()
        Public m_Caption As String
        Public m_Caption_Last4 As String
        Public m_Caption_Last5 As String
        Public m_SatPosition As Integer()
        ''' <summary>
        ''' This count and m_FilterItemCount are stored separately from the arrays they describe, so
        ''' both must be kept in step when items are added or removed.
        ''' </summary>
        Public m_SatPositionCount As Integer
        ''' <summary>
        ''' An unset header reads as ST_CAPTION and GT_SAT_NAME, both 0, rather than ST_UNSORT or
        ''' GT_NONE.
        ''' </summary>
        Public m_SortType As form_progedit.SORT_TYPE
        Public m_GroupType As form_progedit.GROUP_TYPE
        Public m_bShowNumber As Boolean
        Public m_bLocalNumber As Boolean
        Public m_FilterItemCount As Integer
        Public FilterItemList As form_progedit.TStorageTreeFileHeader_FilterItemList()
    End Structure

    Public Structure TStorageTreeFileHeader_FilterItemList
        Public m_Position As UShort
        Public m_Lnb As UShort
        Public m_DeviceID_m_SubID As UInteger
        Public m_DeviceID_m_Type As UShort
        Public m_DeviceID_m_DllID As String
    End Structure

End Class

#Region "Classes"
'*
'*** This class implements a ListViewItemComparer (to enable column sorting if we want to)
'*
''' <summary> 
''' Class that implements the IComparer class for allowing 
''' listviews to be sorted. 
''' </summary> 
Public Class ListViewColumnSorter
    Implements IComparer
    ''' <summary> 
    ''' The column index to be sorted 
    ''' </summary> 
    Private ColumnToSort As Int32 = 0
    ''' <summary> 
    ''' The sort order of this column 
    ''' </summary> 
    Private OrderOfSort As SortOrder = SortOrder.None
    ''' <summary> 
    ''' Case insensitive comparer object 
    ''' </summary> 
    Private ObjectCompare As CaseInsensitiveComparer = New CaseInsensitiveComparer()

    ''' <summary> 
    ''' This method is inherited from the IComparer interface.  It 
    ''' compares the two objects passed using a case insensitive 
    ''' comparison. 
    ''' </summary> 
    ''' <param name="x">First object to be compared</param> 
    ''' <param name="y">Second object to be compared</param> 
    ''' <returns>The result of the comparison. "0" if equal,  
    '''  negative if "x" is less than "y", positive if "x"  
    '''  is greater than "y"</returns> 
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Int32 _
     Implements IComparer.Compare
        Dim CompareResult As Int32

        ' Cast the objects to be compared to ListViewItem objects 
        Dim listviewX As ListViewItem = CType(x, ListViewItem)
        ' CType throws InvalidCastException if either argument is not a ListViewItem. Indexing
        ' SubItems with ColumnToSort throws if an item has fewer columns than SortColumn + 1.
        Dim listviewY As ListViewItem = CType(y, ListViewItem)
        ' Compare the two items 
        CompareResult = ObjectCompare.Compare _
            (listviewX.SubItems(ColumnToSort).Text, _
             listviewY.SubItems(ColumnToSort).Text)
        ' Return the correct result depending upon the sort order 
        If OrderOfSort = SortOrder.Ascending Then Return CompareResult
        ' Columns compare as text, so "10" against "9" is negative because '1' comes before '9'.
        ' Ascending therefore puts "10" first, and descending negates the result and puts "9"
        ' first.
        If OrderOfSort = SortOrder.Descending Then Return (-CompareResult)
        ' With SortOrder.None, the default, every pair compares equal, so a sort puts the items in
        ' no defined order.
        Return 0
    End Function

    ''' <summary> 
    ''' Gets or sets the number of the column to which to 
    '''  apply the sorting operation.  (Defaults to "0".) 
    ''' </summary> 
    Public Property SortColumn() As Int32
        Set(ByVal _SortColumn As Int32)

            ' No range check is made here, so a column index beyond an item's sub-items only fails
            ' when Compare runs.
            ColumnToSort = _SortColumn

        End Set
        Get

            Return ColumnToSort

        End Get
    End Property

    ''' <summary> 
    ''' Gets or sets the order of sorting to apply.  (Defaults to  "SortOrder.None") 
    ''' </summary> 
    Public Property Order() As SortOrder
        Set(ByVal _NewValue As SortOrder)

            ' The new order applies from the next Compare call; setting it does not rearrange
            ' items already shown.
            OrderOfSort = _NewValue

        End Set
        Get

            Return OrderOfSort

        End Get
    End Property
End Class

#End Region
