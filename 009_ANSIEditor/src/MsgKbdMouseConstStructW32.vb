Imports System.Runtime.InteropServices

Public Module MsgKbdMouseConstStructW32

#Region "Enums"
''' <summary>Specifies how Windows handles the program.</summary>
Public Enum eMessages
''' <summary>
''' Several names share a value: WM_KEYFIRST and WM_KEYDOWN (256), WM_MOUSEFIRST and WM_MOUSEMOVE
''' (512), WM_MOUSELAST and WM_XBUTTONDBLCLK (525), WM_UNICHAR and WM_KEYLAST (265),
''' WM_SETTINGCHANGE and WM_WININICHANGE (26). Select Case on these takes the first matching branch,
''' and ToString may return either name.
''' </summary>
WM_ACTIVATE = 6
WM_ACTIVATEAPP = 28
WM_AFXFIRST = 864
WM_AFXLAST = 895
WM_APP = &H8000
WM_APPCOMMAND = 793
WM_ASKCBFORMATNAME = 780
WM_CANCELJOURNAL = 75
WM_CANCELMODE = 31
WM_CAPTURECHANGED = 533
WM_CHANGECBCHAIN = 781
WM_CHANGEUISTATE = 295
WM_CHAR = 258
WM_CHARTOITEM = 47
WM_CHILDACTIVATE = 34
WM_CLEAR = 771
WM_CLOSE = 16
WM_COALESCE_FIRST = 912
WM_COALESCE_LAST = 927
WM_COMMAND = 273
WM_COMMNOTIFY = 68
WM_COMPACTING = 65
WM_COMPAREITEM = 57
WM_CONTEXTMENU = 123
WM_COPY = 769
WM_COPYDATA = 74
WM_CREATE = 1
WM_CTLCOLOR = 25
WM_CTLCOLORBTN = 309
WM_CTLCOLORDLG = 310
WM_CTLCOLOREDIT = 307
WM_CTLCOLORLISTBOX = 308
WM_CTLCOLORMSGBOX = 306
WM_CTLCOLORSCROLLBAR = 311
WM_CTLCOLORSTATIC = 312
WM_CUT = 768
WM_DDE_ACK = 996
WM_DDE_ADVISE = 994
WM_DDE_DATA = 997
WM_DDE_EXECUTE = 1000
WM_DDE_FIRST = 992
WM_DDE_INITIATE = 992
WM_DDE_LAST = 1000
WM_DDE_POKE = 999
WM_DDE_REQUEST = 998
WM_DDE_TERMINATE = 993
WM_DDE_UNADVISE = 995
WM_DEADCHAR = 259
WM_DELETEITEM = 45
WM_DESTROY = 2
WM_DESTROYCLIPBOARD = 775
WM_DEVICECHANGE = 537
WM_DEVMODECHANGE = 27
WM_DISPLAYCHANGE = 126
WM_DRAWCLIPBOARD = 776
WM_DRAWITEM = 43
WM_DROPFILES = 563
WM_ENABLE = 10
WM_ENDSESSION = 22
WM_ENTERIDLE = 289
WM_ENTERMENULOOP = 529
WM_ENTERSIZEMOVE = 561
WM_ERASEBKGND = 20
WM_EXITMENULOOP = 530
WM_EXITSIZEMOVE = 562
WM_FONTCHANGE = 29
WM_GETDLGCODE = 135
WM_GETFONT = 49
WM_GETHOTKEY = 51
WM_GETICON = 127
WM_GETMINMAXINFO = 36
WM_GETOBJECT = 61
WM_GETTEXT = 13
WM_GETTEXTLENGTH = 14
WM_GETTITLEBARINFOEX = 831
WM_HANDHELDFIRST = 856
WM_HANDHELDLAST = 863
WM_HELP = 83
WM_HOTKEY = 786
WM_HSCROLL = 276
WM_HSCROLLCLIPBOARD = 782
WM_ICONERASEBKGND = 39
WM_IME_CHAR = 646
WM_IME_COMPOSITION = 271
WM_IME_COMPOSITIONFULL = 644
WM_IME_CONTROL = 643
WM_IME_ENDCOMPOSITION = 270
WM_IME_KEYDOWN = 656
WM_IME_KEYLAST = 271
WM_IME_KEYUP = 657
WM_IME_NOTIFY = 642
WM_IME_REQUEST = 648
WM_IME_SELECT = 645
WM_IME_SETCONTEXT = 641
WM_IME_STARTCOMPOSITION = 269
WM_INITDIALOG = 272
WM_INITMENU = 278
WM_INITMENUPOPUP = 279
WM_INPUT = 255 'Input received
WM_INPUTLANGCHANGE = 81
WM_INPUTLANGCHANGEREQUEST = 80
WM_KEYDOWN = 256
WM_KEYFIRST = 256
WM_KEYLAST = 265
WM_KEYUP = 257
WM_KILLFOCUS = 8
WM_LBUTTONDBLCLK = 515
WM_LBUTTONDOWN = 513
WM_LBUTTONUP = 514
WM_MBUTTONDBLCLK = 521
WM_MBUTTONDOWN = 519
WM_MBUTTONUP = 520
WM_MDIACTIVATE = 546
WM_MDICASCADE = 551
WM_MDICREATE = 544
WM_MDIDESTROY = 545
WM_MDIGETACTIVE = 553
WM_MDIICONARRANGE = 552
WM_MDIMAXIMIZE = 549
WM_MDINEXT = 548
WM_MDIREFRESHMENU = 564
WM_MDIRESTORE = 547
WM_MDISETMENU = 560
WM_MDITILE = 550
WM_MEASUREITEM = 44
WM_MENUCHAR = 288
WM_MENUCOMMAND = 294
WM_MENUDRAG = 291
WM_MENUGETOBJECT = 292
WM_MENURBUTTONUP = 290
WM_MENUSELECT = 287
WM_MOUSEACTIVATE = 33
WM_MOUSEFIRST = 512
WM_MOUSEHOVER = 673
WM_MOUSEHWHEEL = 526
WM_MOUSELAST = 525
WM_MOUSELEAVE = 675
WM_MOUSEMOVE = 512
WM_MOUSEWHEEL = 522
WM_MOVE = 3
WM_MOVING = 534
WM_NCACTIVATE = 134
WM_NCCALCSIZE = 131
WM_NCCREATE = 129
WM_NCDESTROY = 130
WM_NCHITTEST = 132
WM_NCLBUTTONDBLCLK = 163
WM_NCLBUTTONDOWN = 161
WM_NCLBUTTONUP = 162
WM_NCMBUTTONDBLCLK = 169
WM_NCMBUTTONDOWN = 167
WM_NCMBUTTONUP = 168
WM_NCMOUSEHOVER = 672
WM_NCMOUSELEAVE = 674
WM_NCMOUSEMOVE = 160
WM_NCPAINT = 133
WM_NCRBUTTONDBLCLK = 166
WM_NCRBUTTONDOWN = 164
WM_NCRBUTTONUP = 165
WM_NCXBUTTONDBLCLK = 173
WM_NCXBUTTONDOWN = 171
WM_NCXBUTTONUP = 172
WM_NEXTDLGCTL = 40
WM_NEXTMENU = 531
WM_NOTIFY = 78
WM_NOTIFYFORMAT = 85
WM_NULL = 0
WM_PAINT = 15
WM_PAINTCLIPBOARD = 777
WM_PAINTICON = 38
WM_PALETTECHANGED = 785
WM_PALETTEISCHANGING = 784
WM_PARENTNOTIFY = 528
WM_PASTE = 770
WM_PENWINFIRST = 896
WM_PENWINLAST = 911
WM_POWER = 72
WM_POWERBROADCAST = 536
WM_PRINT = 791
WM_PRINTCLIENT = 792
WM_QUERYDRAGICON = 55
WM_QUERYENDSESSION = 17
WM_QUERYNEWPALETTE = 783
WM_QUERYOPEN = 19
WM_QUERYUISTATE = 297
WM_QUEUESYNC = 35
WM_QUIT = 18
WM_RBUTTONDBLCLK = 518
WM_RBUTTONDOWN = 516
WM_RBUTTONUP = 517
WM_RENDERALLFORMATS = 774
WM_RENDERFORMAT = 773
WM_SETCURSOR = 32
WM_SETFOCUS = 7
WM_SETFONT = 48
WM_SETHOTKEY = 50
WM_SETICON = 128
WM_SETREDRAW = 11
WM_SETTEXT = 12
WM_SETTINGCHANGE = 26
WM_SHOWWINDOW = 24
WM_SIZE = 5
WM_SIZECLIPBOARD = 779
WM_SIZING = 532
WM_SPOOLERSTATUS = 42
WM_STYLECHANGED = 125
WM_STYLECHANGING = 124
WM_SYNCPAINT = 136
WM_SYSCHAR = 262
WM_SYSCOLORCHANGE = 21
WM_SYSCOMMAND = 274
WM_SYSDEADCHAR = 263
WM_SYSKEYDOWN = 260
WM_SYSKEYUP = 261
WM_SYSTEMERROR = 23
WM_SYSTIMER = 280
WM_TABLET_FIRST = 704
WM_TABLET_LAST = 735
WM_TCARD = 82
WM_THEMECHANGED = 794
WM_TIMECHANGE = 30
WM_TIMER = 275
WM_UNDO = 772
WM_UNICHAR = 265
WM_UNINITMENUPOPUP = 293
WM_UPDATEUISTATE = 296
WM_USER = 1024
WM_USERCHANGED = 84
WM_VKEYTOITEM = 46
WM_VSCROLL = 277
WM_VSCROLLCLIPBOARD = 778
WM_WINDOWPOSCHANGED = 71
WM_WINDOWPOSCHANGING = 70
WM_WININICHANGE = 26
WM_WTSSESSION_CHANGE = 689
WM_XBUTTONDBLCLK = 525
WM_XBUTTONDOWN = 523
WM_XBUTTONUP = 524
End Enum

''' <summary>
''' Notification codes count down from zero. NM_CLICK is -2, and every code of this set lies between
''' NM_LAST (-99) and NM_FIRST.
''' </summary>
Public Enum WinNotifications As Integer
NM_FIRST = (0 - 0)
NM_LAST = (0-99)
NM_OUTOFMEMORY = (NM_FIRST-1)
NM_CLICK = (NM_FIRST-2)
NM_DBLCLK = (NM_FIRST-3)
NM_RETURN = (NM_FIRST-4)
NM_RCLICK = (NM_FIRST-5)
NM_RDBLCLK = (NM_FIRST-6)
NM_SETFOCUS = (NM_FIRST-7)
NM_KILLFOCUS = (NM_FIRST-8)
NM_CUSTOMDRAW = (NM_FIRST-12)
NM_HOVER = (NM_FIRST-13)
End Enum
#End Region

 ''' <summary>
 ''' Makecode reported when the keyboard buffer overran; it names no key.
 ''' </summary>
 Public Const KEYBOARD_OVERRUN_MAKE_CODE As Integer = &HFF

 ' App command message
 Public Const WM_APPCOMMAND As Integer = 793
 ''' <summary>
 ''' The high word of the WM_APPCOMMAND lParam packs the source device in the bits of this mask and
 ''' the command in the rest. A high word of &amp;H8007 gives device FAPPCOMMANDMOUSE and command 7.
 ''' </summary>
 Public Const FAPPCOMMANDMASK As Integer = &HF000
 Public Const FAPPCOMMANDMOUSE As Integer = &H8000
 Public Const FAPPCOMMANDOEM As Integer = &H1000

 ' Raw input message
 Public Const WM_INPUT As Integer = 255

 ' Broadcast message 
 Public Const WM_USB_DEVICECHANGE As Integer = 537

 ' Raw input key make and break flags
 Public Const RI_KEY_MAKE As Integer = 0
 ''' <summary>
 ''' These are bits of Rawkeyboard.Flags. RI_KEY_MAKE is zero, so a key press is detected by (Flags
 ''' And RI_KEY_BREAK) = 0, not by masking with RI_KEY_MAKE. RI_KEY_E0 separates keys that share a
 ''' make code, such as right and left Ctrl. Left and right Shift carry no E0 prefix and differ by
 ''' make code instead (SC_SHIFT_L, SC_SHIFT_R).
 ''' </summary>
 Public Const RI_KEY_BREAK As Integer = 1
 Public Const RI_KEY_E0 As Integer = 2
 Public Const RI_KEY_E1 As Integer = 4

' Scan codes of the shift keys
Public Const SC_SHIFT_R As Integer = &H36, SC_SHIFT_L As Integer = &H2A

''' <summary>
''' Compared with the low byte of the WM_INPUT wParam. 0 means the input arrived while the window
''' was in the foreground.
''' </summary>
Public Const RIM_INPUT As Integer = 0

' keybd_event flags
Public Const KEYEVENTF_EXTENDEDKEY As Integer = &H1
Public Const KEYEVENTF_KEYUP As Integer = &H2

' Hook codes for keyboard hook
Public WH_KEYBOARD_LL  As Int32 =   13
''' <summary>
''' These are shared fields, not constants. Any code can reassign them, and they cannot be used
''' where a constant expression is required, such as in another Const.
''' </summary>
Public WM_KEYDOWN As Int32 = &H100
Public WM_KEYUP  As Int32 =  &H101 
Public WM_KEYFIRST  As Int32 =   &H100
Public WM_SYSKEYDOWN As Int32 =  &H104
Public WM_SYSKEYUP  As Int32 =   &H105
Public WM_KEYLAST As Int32 =   &H108
Public WM_SYSCOMMAND As Int32 = &H112
Public WM_CHAR  As Int32 = &H102
''' <summary>
''' WH_MOUSE_LL and WH_KEYBOARD_LL are hook ids for SetWindowsHookEx.
''' </summary>
Public WH_MOUSE_LL As Int32 =   14

Public WM_MOUSEMOVE  As Int32 =   &H200
Public WM_LBUTTONDOWN As Int32 =   &H201
Public WM_LBUTTONUP As Int32 =    &H202
Public WM_LBUTTONDBLCLK As Int32 =   &H203 
Public WM_RBUTTONDOWN  As Int32 =   &H204
Public WM_RBUTTONUP As Int32 =   &H205
Public WM_RBUTTONDBLCLK  As Int32 =  &H206
Public WM_MBUTTONDOWN  As Int32 =  &H207
Public WM_MBUTTONUP  As Int32 =   &H208
Public WM_MBUTTONDBLCLK  As Int32 =   &H209
Public WM_MOUSEWHEEL As Int32 =   &H20A  

' SC_xxxx, WM_SYSCOMMAND wParam constants that we need in the hook (from WinUser.h)
Public SC_HOTKEY As Integer = 61776
''' <summary>
''' Windows uses the low four bits of a WM_SYSCOMMAND wParam internally, so compare (wParam And
''' &amp;HFFF0) against these values.
''' </summary>
Public SC_CLOSE As Integer = &HF060

Public SC_KEYMENU As Integer = &HF100
Public SC_TASKLIST As Integer = &HF130

' SystemParametersInfo constant
Public SPI_GETWHEELSCROLLLINES As Integer = &H68
''' <summary>
''' One wheel notch is 120. Lines to scroll = delta / WHEEL_DELTA * the SPI_GETWHEELSCROLLLINES
''' value, so a delta of 240 with 3 lines per notch gives 6 lines. Fine-resolution wheels can send
''' deltas below 120.
''' </summary>
Public WHEEL_DELTA As Integer = &H78
Public WHEEL_PAGESCROLL As Integer = &HFFFFFFFF

 ' Virtual Keys, Standard Set
 ' from WINUSER.H
 Public VK_LBUTTON As Object = 1 ' &H01
 Public VK_RBUTTON As Object = 2 ' &H02
 Public VK_CANCEL As Object = 3 ' &H03
 Public VK_MBUTTON As Object = 4 ' &H04
 Public VK_XBUTTON1 As Object = 5 ' &H05
 Public VK_XBUTTON2 As Object = 6 ' &H06
 Public VK_BACK As Object = 8 ' &H08
 Public VK_TAB As Object = 9 ' &H09
 Public VK_CLEAR As Object = 12 ' &H0C
 Public VK_RETURN As Object = 13 ' &H0D
 Public VK_SHIFT As Object = 16 ' &H10
 Public VK_CONTROL As Object = 17 ' &H11
 Public VK_MENU As Object = 18 ' &H12
 Public VK_PAUSE As Object = 19 ' &H13
 Public VK_CAPITAL As Object = 20 ' &H14
 Public VK_ESCAPE As Object = 27 ' &H1B
 Public VK_SPACE As Object = 32 ' &H20

 Public VK_PRIOR As Object = 33 ' &H21
 Public VK_NEXT As Object = 34 ' &H22
 Public VK_END As Object = 35 ' &H23
 Public VK_HOME As Object = 36 ' &H24
 Public VK_LEFT As Object = 37 ' &H25
 Public VK_UP As Object = 38 ' &H26
 Public VK_RIGHT As Object = 39 ' &H27
 Public VK_DOWN As Object = 40 ' &H28
 Public VK_SELECT As Object = 41 ' &H29
 Public VK_PRINT As Object = 42 ' &H2A
 Public VK_EXECUTE As Object = 43 ' &H2B
 Public VK_SNAPSHOT As Object = 44 ' &H2C
 Public VK_INSERT As Object = 45 ' &H2D
 Public VK_DELETE As Object = 46 ' &H2E
 Public VK_HELP As Object = 47 ' &H2F

' VK_0 thru VK_9 are the same as ASCII '0' thru '9' (&H30 - &H39)
 Public VK_KEY0 As Object = 48 ' &H30 = '0'
 Public VK_KEY1 As Object = 49 ' &H31 = '1'
 Public VK_KEY2 As Object = 50 ' &H32 = '2'
 Public VK_KEY3 As Object = 51 ' &H33 = '3'
 Public VK_KEY4 As Object = 52 ' &H34 = '4'
 Public VK_KEY5 As Object = 53 ' &H35 = '5'
 Public VK_KEY6 As Object = 54 ' &H36 = '6'
 Public VK_KEY7 As Object = 55 ' &H37 = '7'
 Public VK_KEY8 As Object = 56 ' &H38 = '8'
 Public VK_KEY9 As Object = 57 ' &H39 = '9'

' VK_A thru VK_Z are the same as ASCII 'A' thru 'Z' (&H41 - &H5A)
 Public VK_KEYA As Object = 65 ' &H41 = 'A'
 Public VK_KEYB As Object = 66 ' &H42 = 'B'
 Public VK_KEYC As Object = 67 ' &H43 = 'C'
 Public VK_KEYD As Object = 68 ' &H44 = 'D'
 Public VK_KEYE As Object = 69 ' &H45 = 'E'
 Public VK_KEYF As Object = 70 ' &H46 = 'F'
 Public VK_KEYG As Object = 71 ' &H47 = 'G'
 Public VK_KEYH As Object = 72 ' &H48 = 'H'
 Public VK_KEYI As Object = 73 ' &H49 = 'I'
 Public VK_KEYJ As Object = 74 ' &H4A = 'J'
 Public VK_KEYK As Object = 75 ' &H4B = 'K'
 Public VK_KEYL As Object = 76 ' &H4C = 'L'
 Public VK_KEYM As Object = 77 ' &H4D = 'M'
 Public VK_KEYN As Object = 78 ' &H4E = 'N'
 Public VK_KEYO As Object = 79 ' &H4F = 'O'
 Public VK_KEYP As Object = 80 ' &H50 = 'P'
 Public VK_KEYQ As Object = 81 ' &H51 = 'Q'
 Public VK_KEYR As Object = 82 ' &H52 = 'R'
 Public VK_KEYS As Object = 83 ' &H53 = 'S'
 Public VK_KEYT As Object = 84 ' &H54 = 'T'
 Public VK_KEYU As Object = 85 ' &H55 = 'U'
 Public VK_KEYV As Object = 86 ' &H56 = 'V'
 Public VK_KEYW As Object = 87 ' &H57 = 'W'
 Public VK_KEYX As Object = 88 ' &H58 = 'X'
 Public VK_KEYY As Object = 89 ' &H59 = 'Y'
 Public VK_KEYZ As Object = 90 ' &H5A = 'Z'

 Public VK_LWIN As Object = 91 ' &H5B
 Public VK_RWIN As Object = 92 ' &H5C
 Public VK_APPS As Object = 93 ' &H5D

 Public VK_SLEEP As Object = 95

 Public VK_NUMPAD0 As Object = 96  ' &H60
 Public VK_NUMPAD1 As Object = 97  ' &H61
 Public VK_NUMPAD2 As Object = 98  ' &H62
 Public VK_NUMPAD3 As Object = 99  ' &H63
 Public VK_NUMPAD4 As Object = 100 ' &H64
 Public VK_NUMPAD5 As Object = 101 ' &H65
 Public VK_NUMPAD6 As Object = 102 ' &H66
 Public VK_NUMPAD7 As Object = 103 ' &H67
 Public VK_NUMPAD8 As Object = 104 ' &H68
 Public VK_NUMPAD9 As Object = 105 ' &H69
 Public VK_MULTIPLY As Object = 106 ' &H6A
 Public VK_ADD As Object = 107 ' &H6B
 Public VK_SEPARATOR As Object = 108 ' &H6C
 Public VK_SUBTRACT As Object = 109 ' &H6D
 Public VK_DECIMAL As Object = 110 ' &H6E
 Public VK_DIVIDE As Object = 111 ' &H6F
 Public VK_F1 As Object = 112 ' &H70
 Public VK_F2 As Object = 113 ' &H71
 Public VK_F3 As Object = 114 ' &H72
 Public VK_F4 As Object = 115 ' &H73
 Public VK_F5 As Object = 116 ' &H74
 Public VK_F6 As Object = 117 ' &H75
 Public VK_F7 As Object = 118 ' &H76
 Public VK_F8 As Object = 119 ' &H77
 Public VK_F9 As Object = 120 ' &H78
 Public VK_F10 As Object = 121 ' &H79
 Public VK_F11 As Object = 122 ' &H7A
 Public VK_F12 As Object = 123 ' &H7B
 Public VK_F13 As Object = 124 ' &H7C
 Public VK_F14 As Object = 125 ' &H7D
 Public VK_F15 As Object = 126 ' &H7E
 Public VK_F16 As Object = 127 ' &H7F
 Public VK_F17 As Object = 128 ' &H80
 Public VK_F18 As Object = 129 ' &H81
 Public VK_F19 As Object = 130 ' &H82
 Public VK_F20 As Object = 131 ' &H83
 Public VK_F21 As Object = 132 ' &H84
 Public VK_F22 As Object = 133 ' &H85
 Public VK_F23 As Object = 134 ' &H86
 Public VK_F24 As Object = 135 ' &H87

 Public VK_NUMLOCK As Object = 144 ' &H90
 Public VK_SCROLL As Object = 145 ' &H91

 Public VK_LSHIFT As Object = 160 ' = &HA0
 Public VK_RSHIFT As Object = 161 ' = &HA1
 Public VK_LCONTROL As Object = 162 ' = &HA2
 Public VK_RCONTROL As Object = 163 ' = &HA3
 Public VK_LMENU As Object = 164 ' = &HA4
 Public VK_RMENU As Object = 165 ' = &HA5

 Public VK_BROWSER_BACK As Object = 166 ' = &HA6
 Public VK_BROWSER_FORWARD As Object = 167 ' = &HA7
 Public VK_BROWSER_REFRESH As Object = 168 ' = &HA8
 Public VK_BROWSER_STOP As Object = 169 ' = &HA9
 Public VK_BROWSER_SEARCH As Object = 170 ' = &HAA
 Public VK_BROWSER_FAVORITES As Object = 171 ' = &HAB
 Public VK_BROWSER_HOME As Object = 172 ' = &HAC

 Public VK_VOLUME_MUTE As Object = 173 ' = &HAD
 Public VK_VOLUME_DOWN As Object = 174 ' = &HAE
 Public VK_VOLUME_UP As Object = 175 ' = &HAF
 Public VK_MEDIA_NEXT_TRACK As Object = 176 ' = &HB0
 Public VK_MEDIA_PREV_TRACK As Object = 177 ' = &HB1
 Public VK_MEDIA_STOP As Object = 178 ' = &HB2
 Public VK_MEDIA_PLAY_PAUSE As Object = 179 ' = &HB3
 Public VK_LAUNCH_MAIL As Object = 180 ' = &HB4
 Public VK_LAUNCH_MEDIA_SELECT As Object = 181 ' = &HB5
 Public VK_LAUNCH_APP1 As Object = 182 ' = &HB6
 Public VK_LAUNCH_APP2 As Object = 183 ' = &HB7

 Public VK_OEM_1 As Object = 186 ' = &HBA ' ';:' for US
 Public VK_OEM_PLUS As Object = 187 ' = &HBB ' '+' any country
 Public VK_OEM_COMMA As Object = 188 ' = &HBC ' ',' any country
 Public VK_OEM_MINUS As Object = 189 ' = &HBD ' '-' any country
 Public VK_OEM_PERIOD As Object = 190 ' = &HBE ' '.' any country
 Public VK_OEM_2 As Object = 191 ' = &HBF ' '/?' for US
 Public VK_OEM_3 As Object = 192 ' = &HC0 ' '`~' for US

 Public VK_OEM_4 As Object = 219 ' = &HDB ' '[{' for US
 Public VK_OEM_5 As Object = 220 ' = &HDC ' '\|' for US
 Public VK_OEM_6 As Object = 221 ' = &HDD ' ']}' for US
 Public VK_OEM_7 As Object = 222 ' = &HDE ' ''"' for US
 Public VK_OEM_8 As Object = 223 ' = &HDF

 Public VK_OEM_102 As Object = 226 ' = &HE2 ' '< > |' for Europe

 Public VK_PROCESSKEY As Object = 229 ' = &HE5

 Public VK_PACKET As Object = 231 ' = &HE7

 Public VK_ATTN As Object = 246 ' = &HF6
 Public VK_CRSEL As Object = 247 ' = &HF7
 Public VK_EXSEL As Object = 248 ' = &HF8
 Public VK_EREOF As Object = 249 ' = &HF9
 Public VK_PLAY As Object = 250 ' = &HFA
 Public VK_ZOOM As Object = 251 ' = &HFB
 Public VK_NONAME As Object = 252 ' = &HFC
 Public VK_PA1 As Object = 253 ' = &HFD
 Public VK_OEM_CLEAR As Object = 254 ' = &HFE


''' <summary>
''' Explicit layout at offset 0 overlays the three members as a union sized by the largest, Rawmouse
''' at 24 bytes. Only the member matching header.dwType (see DeviceType) holds meaningful data;
''' reading another one reinterprets the same bytes.
''' </summary>
<StructLayout(LayoutKind.Explicit)> _
Public Structure RawData
    <FieldOffset(0)> _
    Public mouse As Rawmouse
    <FieldOffset(0)> _
    Public keyboard As Rawkeyboard
    <FieldOffset(0)> _
    Public hid As Rawhid
End Structure


''' <summary>
''' Command for GetRawInputData. RID_HEADER copies only the Rawinputheader, while RID_INPUT copies
''' the header together with the device data.
''' </summary>
Public Enum DataCommand As UInteger
    RID_HEADER = &H10000005
    RID_INPUT = &H10000003
End Enum

''' <summary>
''' Values of Rawinputheader.dwType, Rawinputdevicelist.dwType and DeviceInfo.Type.
''' </summary>
Public Enum DeviceType As Integer
    RimTypemouse = 0
    RimTypekeyboard = 1
    RimTypeHid = 2
End Enum

''' <summary>
''' NOLEGACY (&amp;H30) includes the PAGEONLY bit (&amp;H20), so HasFlag(PAGEONLY) is true for
''' NOLEGACY alone. CAPTUREMOUSE and NOHOTKEYS share &amp;H200, whose meaning depends on whether the
''' registration is for a mouse or a keyboard, and ToString can show either name.
''' </summary>
<Flags()> _
Public Enum RawInputDeviceFlags As Integer
    NONE = 0
    ''' <summary>If set, this removes the top level collection from the inclusion list.
    ''' This tells the operating system to stop reading from a device which matches the top leel collection.</summary>
    REMOVE = &H1

    ''' <summary>If set, this specifies the top level collections to exclude when reading a complete
    ''' usage page.  This flag only affest a top level collection
    ''' which is ALREADY READ FROM the inclusion list.</summary>
    EXCLUDE = &H10

    ''' <summary>If set, this specifies all devices whose top level
    ''' collection is from the specified usUsagePage.
    ''' Note that usUsage must be zero. To exclude a particular top level
    ''' collection, use RIDEV.EXCLUDE.</summary>
    PAGEONLY = &H20

    ''' <summary> If set, this prevents any devices specified by usUsagePage
    ''' or usUsage from generating legacy messages.  This is only for
    ''' the mouse and keyboard.  See Remarks.</summary>
    NOLEGACY = &H30

    ''' <summary>If set, this enables the caller to receive the input even when the
    ''' caller is not in the foreground.  Note that hwndTarget must
    ''' be specified. This has no effect on mouse capturing.</summary>
    INPUTSINK = &H100

    ''' <summary>If set, the mouse will be hidden when targeted to the Window's client area
    ''' and the mouse will be confined to the Window's client area.
    ''' This argument only has an affect if the RIDEV flag NOLEGACY
    ''' is also specified when registering for mouse input.</summary>
    CAPTUREMOUSE = &H200


    ''' <summary>If set, the application-defined keyboard device hotkeys are
    ''' not handled.  However, the system hotkeys; for example, ALT+TAB
    ''' and CTRL+ALT+DEL, are still handled.  By default, all keyboard
    ''' hotkeys are handled. RIDEV_NOHOTKEYS can be specified even if
    ''' RIDEV_NOLEGACY is not specified and hwndTarget is NULL.</summary>
    NOHOTKEYS = &H200

    ''' <summary>Get messages about old-style keyboard messages on Windows Vista.</summary>
    APPKEYS = &H400

    ''' <summary>If set, this enables the caller to receive input in the
    ''' background only if the foreground application does not process
    ''' them.  In other words, if the foreground application is not
    ''' registered for raw input, then the background application
    ''' that is registered will receive the input.
    ''' Windows XP:  EXINPUTSINK is not supported until Windows Vista.</summary>
    EXINPUTSINK = &H1000

    ''' <summary>If set, this enables the caller to receive
    ''' WM_INPUT_DEVICE_CHANGE notifications for device arrival
    ''' and device removal.
    ''' Windows XP:  DEVNOTIFY is not supported until Windows Vista.</summary>
    DEVNOTIFY = &H2000
End Enum

Public Enum HidUsagePage As UShort
    UNDEFINED = 0
    GENERIC = 1
    SIMULATION = 2
    VR = 3
    SPORT = 4
    GAME = 5
    KEYBOARD = 7
End Enum

''' <summary>
''' Usage values only mean something when paired with a usage page. SystemControl and Tablet share
''' &amp;H80, so ToString can give either name.
''' </summary>
Public Enum HidUsage As UShort
    Undefined = &H0
    Pointer = &H1
    Mouse = &H2
    Joystick = &H4
    Gamepad = &H5
    Keyboard = &H6
    Keypad = &H7
    SystemControl = &H80
    Tablet = &H80
    Consumer = &HC
End Enum

#Region "Winuser.h Structures"
''' <summary>
''' hDevice and wParam are IntPtr, so the header is 16 bytes in a 32-bit process and 24 bytes in a
''' 64-bit one. The offset of InputData.data moves with it, so buffer sizes should come from
''' Marshal.SizeOf rather than fixed numbers.
''' </summary>
Public Structure Rawinputheader
    Public dwType As UInteger
    Public dwSize As UInteger
    Public hDevice As IntPtr
    Public wParam As IntPtr

    Public Overrides Function ToString() As String
        Dim sReturn As String = "RawInputHeader" & vbLf
        sReturn &= String.Format(" dwType : {0}" & vbLf, dwType)
        sReturn &= String.Format(" dwSize : {0}" & vbLf, dwSize)
        sReturn &= String.Format(" hDevice : {0}" & vbLf, hDevice)
        sReturn &= String.Format(" wParam : {0}", wParam)
        Return sReturn
    End Function
End Structure

''' <summary>
''' Sequential layout places data right after header, so the whole structure matches one RAWINPUT
''' block fetched with RID_INPUT.
''' </summary>
Public Structure InputData
    Public header As Rawinputheader
    Public data As RawData
End Structure

''' <summary>
''' Offsets mirror the native layout. usFlags takes 2 bytes followed by 2 bytes of padding, and
''' ulButtons overlaps usButtonFlags and usButtonData, so writing one changes the others. Moving any
''' offset shifts lLastX and lLastY off the native data.
''' </summary>
<StructLayout(LayoutKind.Explicit)> _
Public Structure Rawmouse
    <FieldOffset(0)> Public usFlags As UInt16
    <FieldOffset(4)> Public ulButtons As UInt32
    <FieldOffset(4)> Public usButtonFlags As UInt16
    <FieldOffset(6)> Public usButtonData As UInt16
    <FieldOffset(8)> Public ulRawButtons As UInt32
    <FieldOffset(12)> Public lLastX As Int32
    <FieldOffset(16)> Public lLastY As Int32
    <FieldOffset(20)> Public ulExtraInformation As UInt32
End Structure

Public Structure Rawkeyboard
    Public Makecode As UInt16
    Public Flags As UInt16
    Public Reserved As UInt16
    Public VKey As UInt16
    Public Message As UInt32
    Public ExtraInformation As UInt32

    ''' <summary>
    ''' {0} appears twice so Makecode prints in decimal and then in hex, e.g. 42 and 2A.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sReturn As String = String.Format("Rawkeyboard" & vbLf & " Makecode: {0}" & vbLf & " Makecode(hex) : {0:X}" & vbLf & " Flags: {1}" & vbLf & " Reserved: {2}" & vbLf & " VKeyName: {3}" & vbLf & " Message: {4}" & vbLf & " ExtraInformation {5}" & vbLf, _
                                              Makecode, Flags, Reserved, VKey, Message, ExtraInformation)
        Return sReturn
    End Function
End Structure

''' <summary>
''' bRawData only marks where the report bytes start. The native block carries dwSizHid times
''' dwCount bytes from this point, for example 8 * 3 = 24 bytes, and those must be read from the
''' unmanaged buffer rather than from this field.
''' </summary>
Public Structure Rawhid
    Public dwSizHid As UInteger
    Public dwCount As UInteger
    Public bRawData As Byte

    Public Overrides Function ToString() As String
        Dim sReturn As String = String.Format("Rawhib" & vbLf & " dwSizeHid : {0}" & vbLf & " dwCount : {1}" & vbLf & " bRawData : {2}" & vbLf, dwSizHid, dwCount, bRawData)
        Return sReturn
    End Function
End Structure

''' <summary>
''' Sequential layout of two UShort, an Integer and an IntPtr matches RAWINPUTDEVICE. A mouse
''' registers as GENERIC/Mouse (1/2), a keyboard as GENERIC/Keyboard (1/6).
''' </summary>
Public Structure RawInputDevice
    Public UsagePage As HidUsagePage
    Public Usage As HidUsage
    Public Flags As RawInputDeviceFlags
    Public Target As IntPtr

    Public Overrides Function ToString() As String
        Dim sReturn As String = String.Format("{0}/{1}, flags: {2}, target: {3}", UsagePage, Usage, Flags, Target)
        Return sReturn
    End Function
End Structure

#End Region


#Region "RID_DEVICE_INFO structure"
''' <summary>
''' Size must hold the byte size of this structure before it is passed with RIDI_DEVICEINFO. The
''' three info members overlay each other at offset 8, and Type (0, 1 or 2, as in DeviceType) tells
''' which one is valid.
''' </summary>
<StructLayout(LayoutKind.Explicit)> _
Public Structure DeviceInfo
    <FieldOffset(0)> Public Size As Int32
    <FieldOffset(4)> Public Type As Int32

    <FieldOffset(8)> Public MouseInfo As DeviceInfoMouse
    <FieldOffset(8)> Public KeyboardInfo As DeviceInfoKeyboard
    <FieldOffset(8)> Public HIDInfo As DeviceInfoHID


    Public Overrides Function ToString() As String
        Dim sReturn As String = String.Format("DeviceInfo" & vbLf & " Size: {0}" & vbLf & " Type: {1}" & vbLf, Size, Type)
        Return sReturn
    End Function
End Structure

Public Structure DeviceInfoMouse
    Public Id As UInt32
    Public NumberOfButtons As UInt32
    Public SampleRate As UInt32
    ''' <summary>
    ''' A Boolean field marshals by default as a 4-byte BOOL, which keeps this field the same width
    ''' as the native one.
    ''' </summary>
    Public HasHorizontalWheel As Boolean

    Public Overrides Function ToString() As String
        Dim sReturn As String = String.Format("MouseInfo" & vbLf & " Id: {0}" & vbLf & " NumberOfButtons: {1}" & vbLf & " SampleRate: {2}" & vbLf & " HorizontalWheel: {3}" & vbLf, _
                                              Id, NumberOfButtons, SampleRate, HasHorizontalWheel)
        Return sReturn
    End Function
End Structure
Public Structure DeviceInfoKeyboard
    Public Type As UInt32
    Public SubType As UInt32
    Public KeyboardMode As UInt32
    Public NumberOfFunctionKeys As UInt32
    Public NumberOfIndicators As UInt32
    Public NumberOfKeysTotal As UInt32

    Public Overrides Function ToString() As String
        Dim sReturn As String = String.Format("DeviceInfoKeyboard" & vbLf & " Type: {0}" & vbLf & " SubType: {1}" & vbLf & " KeyboardMode: {2}" & vbLf & " NumberOfFunctionKeys: {3}" & vbLf & " NumberOfIndicators {4}" & vbLf & " NumberOfKeysTotal: {5}" & vbLf, _
                                              Type, SubType, KeyboardMode, NumberOfFunctionKeys, NumberOfIndicators, NumberOfKeysTotal)
        Return sReturn
    End Function
End Structure
Public Structure DeviceInfoHID
    Public VendorID As UInt32
    Public ProductID As UInt32
    Public VersionNumber As UInt32
    Public UsagePage As UInt16
    Public Usage As UInt16

    Public Overrides Function ToString() As String
        Dim sReturn As String = String.Format("HidInfo" & vbLf & " VendorID: {0}" & vbLf & " ProductID: {1}" & vbLf & " VersionNumber: {2}" & vbLf & " UsagePage: {3}" & vbLf & " Usage: {4}" & vbLf, _
                                              VendorID, ProductID, VersionNumber, UsagePage, Usage)
        Return sReturn
    End Function
End Structure


''' <summary>
''' With RIDI_DEVICENAME the size argument counts characters, not bytes.
''' </summary>
Public Enum RawInputDeviceInfo As UInteger
    RIDI_DEVICENAME = &H20000007
    RIDI_DEVICEINFO = &H2000000B
    PREPARSEDDATA = &H20000005
End Enum

''' <summary>
''' Array element of GetRawInputDeviceList. Its size, 8 or 16 bytes depending on process bitness, is
''' the element size to pass.
''' </summary>
<StructLayout(LayoutKind.Sequential)> _
Public Structure Rawinputdevicelist
    Public hDevice As IntPtr
    Public dwType As UInteger
End Structure
#End Region

#Region "DEV_BROADCAST_DEVICE"

' Device events
' in Winuser.h
Public Enum DeviceNotification As Int32
    ''' <summary>
    ''' Passed to RegisterDeviceNotification. ALL_INTERFACE_CLASSES is combined with WINDOW_HANDLE
    ''' by Or, and then the class GUID is ignored.
    ''' </summary>
    DEVICE_NOTIFY_WINDOW_HANDLE = &H0
    DEVICE_NOTIFY_SERVICE_HANDLE = &H1
    DEVICE_NOTIFY_ALL_INTERFACE_CLASSES = &H4
End Enum

''' <summary>DEV_BROADCAST_DEVICEINTERFACE</summary>
<StructLayout(LayoutKind.Sequential)> _
Public Structure BroadcastDeviceInterface
    ' DWORD dbcc_size
    Public dbcc_size As Int32
    ' DWORD dbcc_devicetype
    Public BroadcastDeviceType As MsgKbdMouseConstStructW32.BroadcastDeviceType
    ''' <summary>
    ''' Kept private but must stay in place so dbcc_classguid lands at the native offset. dbcc_name
    ''' holds only the first character of a variable-length name, and the rest follows it in
    ''' unmanaged memory.
    ''' </summary>
    Private dbcc_reserved As Int32
    Public dbcc_classguid As Guid
    ' _Field_size_bytes_(_Inexpressible_("varies")) wchar_t dbcc_name[1];
    Public dbcc_name As Char
End Structure
''' <summary>Specifies available device types.</summary>
Public Enum BroadcastDeviceType As Integer
    ''' <summary>OEM- or IHV-defined device type.</summary>
    DBT_DEVTYP_OEM = &H0
    ''' <summary>Devnode number.</summary>
    DBT_DEVTYP_DEVNODE = &H1
    ''' <summary>Logical volume.</summary>
    DBT_DEVTYP_VOLUME = &H2
    ''' <summary>Serial, parallel.</summary>
    DBT_DEVTYP_PORT = &H3
    ''' <summary>Network resource.</summary>
    DBT_DEVTYP_NET = &H4
    ''' <summary>Device interface class.</summary>
    DBT_DEVTYP_DEVICEINTERFACE = &H5
    ''' <summary>File system handle.</summary>
    DBT_DEVTYP_HANDLE = &H6
End Enum
#End Region

End Module
