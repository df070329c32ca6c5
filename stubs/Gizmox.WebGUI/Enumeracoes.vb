' Stand-in for Visual WebGUI (Gizmox) on System.Windows.Forms.
' WebGUI enums. Common members have the numeric values of System.Windows.Forms (with Option Strict Off
' they pass to WinForms properties by number). Members only WebGUI has take the value of the WinForms
' member that does the same on the desktop.

Namespace Gizmox.WebGUI.Forms

    <Flags>
    Public Enum AnchorStyles
        None = 0
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
    End Enum

    Public Enum AutoValidate
        Inherit = -1
        Disable = 0
        EnablePreventFocusChange = 1
        EnableAllowFocusChange = 2
    End Enum

    ''' <summary>Border style. WebGUI's Single and Solid draw as FixedSingle.</summary>
    Public Enum BorderStyle
        None = 0
        FixedSingle = 1
        Fixed3D = 2
        [Single] = 1
        Solid = 1
    End Enum

    Public Enum CheckState
        Unchecked = 0
        Checked = 1
        Indeterminate = 2
    End Enum

    Public Enum ColumnHeaderStyle
        None = 0
        Nonclickable = 1
        Clickable = 2
    End Enum

    Public Enum ComboBoxStyle
        Simple = 0
        DropDown = 1
        DropDownList = 2
    End Enum

    Public Enum DataGridViewAutoSizeColumnMode
        NotSet = 0
        None = 1
        ColumnHeader = 2
        AllCellsExceptHeader = 4
        AllCells = 6
        DisplayedCellsExceptHeader = 8
        DisplayedCells = 10
        Fill = 16
        Fill_Last = 16
    End Enum

    Public Enum DataGridViewAutoSizeColumnsMode
        None = 1
        ColumnHeader = 2
        AllCellsExceptHeader = 4
        AllCells = 6
        DisplayedCellsExceptHeader = 8
        DisplayedCells = 10
        Fill = 16
    End Enum

    Public Enum DataGridViewAutoSizeRowsMode
        None = 0
        AllHeaders = 5
        AllCellsExceptHeaders = 6
        AllCells = 7
        DisplayedHeaders = 9
        DisplayedCellsExceptHeaders = 10
        DisplayedCells = 11
    End Enum

    ''' <summary>Cell border. WebGUI's Horizontal, Vertical and Inset map to SingleHorizontal, SingleVertical and Sunken.</summary>
    Public Enum DataGridViewCellBorderStyle
        Custom = 0
        [Single] = 1
        Raised = 2
        Sunken = 3
        None = 4
        SingleVertical = 5
        RaisedVertical = 6
        SunkenVertical = 7
        SingleHorizontal = 8
        RaisedHorizontal = 9
        SunkenHorizontal = 10
        Horizontal = 8
        Vertical = 5
        Inset = 3
    End Enum

    Public Enum DataGridViewColumnHeadersHeightSizeMode
        EnableResizing = 0
        DisableResizing = 1
        AutoSize = 2
    End Enum

    Public Enum DataGridViewColumnSortMode
        NotSortable = 0
        Automatic = 1
        Programmatic = 2
    End Enum

    Public Enum DataGridViewContentAlignment
        NotSet = 0
        TopLeft = 1
        TopCenter = 2
        TopRight = 4
        MiddleLeft = 16
        MiddleCenter = 32
        MiddleRight = 64
        BottomLeft = 256
        BottomCenter = 512
        BottomRight = 1024
    End Enum

    Public Enum DataGridViewSelectionMode
        CellSelect = 0
        FullRowSelect = 1
        FullColumnSelect = 2
        RowHeaderSelect = 3
        ColumnHeaderSelect = 4
    End Enum

    Public Enum DataGridViewTriState
        NotSet = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum DateTimePickerFormat
        [Long] = 1
        [Short] = 2
        Time = 4
        Custom = 8
    End Enum

    Public Enum Day
        Monday = 0
        Tuesday = 1
        Wednesday = 2
        Thursday = 3
        Friday = 4
        Saturday = 5
        Sunday = 6
        [Default] = 7
    End Enum

    Public Enum DialogResult
        None = 0
        OK = 1
        Cancel = 2
        Abort = 3
        Retry = 4
        Ignore = 5
        Yes = 6
        No = 7
    End Enum

    Public Enum DockStyle
        None = 0
        Top = 1
        Bottom = 2
        Left = 3
        Right = 4
        Fill = 5
    End Enum

    ''' <summary>Content alignment of a ListView column (WebGUI only). Near maps to Left.</summary>
    Public Enum ExtendedHorizontalAlignment
        Left = 0
        Right = 1
        Center = 2
        Near = 0
    End Enum

    ''' <summary>Flat style. WebGUI's Default maps to Standard.</summary>
    Public Enum FlatStyle
        Flat = 0
        Popup = 1
        Standard = 2
        System = 3
        [Default] = 2
    End Enum

    Public Enum FlowDirection
        LeftToRight = 0
        TopDown = 1
        RightToLeft = 2
        BottomUp = 3
    End Enum

    ''' <summary>Form border. WebGUI's Resizable maps to Sizable.</summary>
    Public Enum FormBorderStyle
        None = 0
        FixedSingle = 1
        Fixed3D = 2
        FixedDialog = 3
        Sizable = 4
        FixedToolWindow = 5
        SizableToolWindow = 6
        Resizable = 4
    End Enum

    Public Enum FormStartPosition
        Manual = 0
        CenterScreen = 1
        WindowsDefaultLocation = 2
        WindowsDefaultBounds = 3
        CenterParent = 4
    End Enum

    Public Enum FormWindowState
        Normal = 0
        Minimized = 1
        Maximized = 2
    End Enum

    ''' <summary>Horizontal alignment. WebGUI's Middle maps to Center.</summary>
    Public Enum HorizontalAlignment
        Left = 0
        Right = 1
        Center = 2
        Middle = 2
    End Enum

    Public Enum ImageLayout
        None = 0
        Tile = 1
        Center = 2
        Stretch = 3
        Zoom = 4
    End Enum

    ''' <summary>Type of a ListView column (WebGUI only).</summary>
    Public Enum ListViewColumnType
        Text = 0
        CheckBox = 1
        Control = 2
        Image = 3
    End Enum

    Public Enum ScrollBars
        None = 0
        Horizontal = 1
        Vertical = 2
        Both = 3
    End Enum

    Public Enum SelectionMode
        None = 0
        One = 1
        MultiSimple = 2
        MultiExtended = 3
    End Enum

    Public Enum TextImageRelation
        Overlay = 0
        ImageAboveText = 1
        TextAboveImage = 2
        ImageBeforeText = 4
        TextBeforeImage = 8
    End Enum

    Public Enum MessageBoxButtons
        OK = 0
        OKCancel = 1
        AbortRetryIgnore = 2
        YesNoCancel = 3
        YesNo = 4
        RetryCancel = 5
    End Enum

    Public Enum MessageBoxIcon
        None = 0
        [Error] = 16
        Question = 32
        Warning = 48
        Information = 64
    End Enum

End Namespace
