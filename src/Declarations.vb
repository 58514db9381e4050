''' <summary>
''' Holds the constants and mutable state that the program's forms share: registry value names,
''' device and dialog labels, command strings, file paths, device-type flags and version tables. No
''' code runs here; one part of the program sets a value and another reads it. On load, Desktop
''' reads SS_Connected, DeviceName, mRegistrationDetails and SS9000X, and its buttons write
''' CommandAction, ssCommand and cmdID. These fields must be set before Desktop loads, because its
''' load handler reads them only once and closes the form when SS_Connected is False.
''' </summary>
Module Declarations

    ''' <summary>
    ''' A full key path that begins with the hive name; the other HKLM_ strings below are short
    ''' names with no path.
    ''' </summary>
    Public Const HKLM_ADDRESS As String = "HKEY_LOCAL_MACHINE\Software\daldevan"
    Public Const HKLM_USB_VENDOR_ID As String = "USBVendorID"
    Public Const HKLM_MGI_VENDOR_ID As String = "MGIVendorID"
    Public Const HKLM_MGI_8850_ID As String = "MGI8850ID"
    Public Const HKLM_MGI_REMOTE_ID As String = "MGIRemoteID"
    Public Const HKLM_MGI_TOPBOX_ID As String = "MGITopBoxID"
    Public Const HKLM_NEXT_SS_UPDATE As String = "NextSSUpdate"
    Public Const HKLM_NEXT_RM_UPDATE As String = "NextRMUpdate"
    Public Const HKLM_NEXT_MC_UPDATE As String = "NextMCUpdate"
    Public Const HKLM_NEXT_SA_UPDATE As String = "NextSAUpdate"
    Public Const HKLM_HOME_URL As String = "HomeURL"
    Public Const HKLM_REGISTER_URL As String = "RegisterURL"
    Public Const HKLM_COUNTRY As String = "Country"
    Public Const HKLM_REGION As String = "Region"
    Public Const DALDEVAN_DEVICE As String = "daldevan"
    Public Const REMOTE_DEVICE As String = "GPS Buggy"
    Public Const REMOTE_DEVICE_TORVATRO As String = "TorvaTro Cart"
    Public Const REGISTER_DALDEVAN As String = "daldevan Registration"
    Public Const REGISTER_REMOTE As String = "GPS Buggy Registration"
    Public Const REGISTER_REMOTE_TORVATRO As String = "TorvaTro Cart Registration"
    Public Const REGISTER_BUTTON_LABEL As String = "Register"
    Public Const USER_EDIT As String = "Edit User Details"
    Public Const EDIT_USER_BUTTON_LABEL As String = "Save"
    Public Const MAX_VERSIONS As Integer = 30

    ''' <summary>
    ''' SS_Connected decides whether Desktop stays open: if it is False at load, the form calls
    ''' Close at once.
    ''' </summary>
    Public myRS232Handle As Integer
    Public SS_Connected As Boolean
    ''' <summary>
    ''' All three are Strings. Desktop sets CommandAction to "register" or "renew" on load, and its
    ''' Register button branches on that value. The course and games buttons set ssCommand, and
    ''' cmdID receives the PIN from UserPin only when that dialog returns OK.
    ''' </summary>
    Public ssCommand, CommandAction, cmdID As String
    Public InternetDown As Boolean ' set when browser exist in status bar exist
    Public NumberOfCourses As Integer
    ''' <summary>
    ''' A Structure, so its default has registered and expired both False, which Desktop treats as
    ''' unregistered. Desktop checks expired = True before registered, so a value that is both
    ''' registered and expired gets the renewal prompt.
    ''' </summary>
    Public mRegistrationDetails As RegistrationDetails
    Public MaxNumberOfCourses As Integer

    Public Const CMD_LEN As Integer = 8
    Public Const CRC_LEN As Integer = 2
    Public Const BROWSER_CMD_LENGTH As Integer = 13

    Public Const COURSE_INFO_VERSION_V1 = 1
    Public Const COURSE_INFO_VERSION_V2 = 2

    ''' <summary>
    ''' Desktop compares CommandAction with its own literals "register", "renew", "courseid",
    ''' "managegames" and "edituser", which match these values. Changing a constant here does not
    ''' change those comparisons.
    ''' </summary>
    Public Const REGISTRATION As String = "register"
    Public Const REGISTER_UNIT As String = "registerunit"
    Public Const LOCAL_REGISTER As String = "localregister"
    Public Const REMOTE_REGISTER As String = "remoteregister"
    Public Const EDIT_USER As String = "edituser"
    Public Const REMOTE_EDIT_USER As String = "remoteedituser"
    Public Const DOWN_LOAD_COURSE As String = "courseid"
    Public Const LOAD_COURSES As String = "loadcourses"
    Public Const PRE_LOAD_COURSES As String = "preloadcourses"
    Public Const REMOTE_DOWN_LOAD_COURSE As String = "remotecourseid"
    Public Const MANAGE_COURSES As String = "managecourses"
    Public Const REMOTE_MANAGE_COURSES As String = "remotemanagecourses"
    Public Const UPGRADE_SOFTWARE As String = "upgrade_software"
    Public Const UPGRADE_FIRMWARE As String = "upgrade_firmware"
    Public Const UPGRADE_UNIT As String = "upgrade_unit"
    Public Const MANAGE_GAMES As String = "managegames"
    Public Const REMOTE_MANAGE_GAMES As String = "remotemanagegames"
    Public Const RENEW_SUBSCRIPTION As String = "renew"
    Public Const UPGRADE_SUBSCRIPTION As String = "upgrade"
    Public Const UPGRADE_LICENSE As String = "license"
    Public Const INSTALL_USB_DRIVER As String = "installusbdriver"
    Public Const ENABLE As Boolean = True
    Public Const DISABLE As Boolean = False
    Public Const COURSE_EDIT_BUTTON As String = "Edit and Upload User Mapped Course"
    Public Const COURSE_EDIT_UPLOAD_BUTTON As String = "Upload User Mapped Course"
    Public Const SURE_SHOT_GPS As Integer = 1
    Public Const DATA_BASE As Integer = 2
    Public Const UPGRADE_FILE_NAME As String = "ss1040.bin"
    Public Const UPGRADE_DIRECTORY As String = "upgrade"
    Public Const SS9000X_REGISTRATION_FILE As String = "daldevan\registration\config.dat"
    Public Const SS9000X_VERSION_FILE As String = "daldevan\version\version.dat"
    ''' <summary>
    ''' Unlike the two paths above, this one ends with a backslash, so a file name can be appended
    ''' to it directly.
    ''' </summary>
    Public Const ECADDIE_DIRECTORY As String = "ecaddie\"
    Public Const UPGRADE_COURSE As String = "upgrade_course"

    ''' <summary>
    ''' These are Public fields, not Const, so any code can reassign them at run time.
    ''' </summary>
    Public v1 As String = "1010"
    Public v3 As String = "1030"
    Public v4 As String = "1040"

    Public Structure SoftwareVersions

        ''' <summary>
        ''' A Structure, so every String field starts as Nothing until it is assigned.
        ''' </summary>
        Dim name As String 'file name will be filename for data base versions or
        Dim filename As String '1010_08_12345678
        Dim golf_filename As String
        Dim ap_filename As String
        Dim demo_filename As String
        Dim course_data_filename As String
        Dim course_ini As String
        Dim url As String
        Dim subdir As String
        Dim username As String
        Dim password As String
        Dim version As String
        Dim ap_version As String
        Dim demo_ap_version As String
        Dim course_data_version As String
        Dim course_ini_version As String
        Dim param1 As String
        Dim supporturl As String
    End Structure

    ''' <summary>
    ''' The flags and text of one registration, kept in mRegistrationDetails.
    ''' </summary>
    Public Structure RegistrationDetails
        Dim registered As Boolean
        Dim expired As Boolean
        Dim user_first_name As String
        Dim user_last_name As String
        Dim user_address As String
        Dim user_telephone_number As String
        Dim registration_date As String
        Dim subscription_type As String
    End Structure

    Public CancelCommunications As Boolean
    Public DetectingAttachedDevice As Boolean
    Public StrokeIndexSupport As Boolean
    Public SS9000xSerialNumber, SS9000xDriveId, eCaddieDriveId As String
    ''' <summary>
    ''' Device-type flags, all False until detection sets them; Desktop turns Manage Games off
    ''' whenever SS9000X is True.
    ''' </summary>
    Public Remote As Boolean = False
    Public TorvaTroRemote As Boolean = False
    Public SS9000X As Boolean = False
    Public SS9000 As Boolean = False
    Public SS9500 As Boolean = False

    ''' <summary>
    ''' Like v1 to v4, these are mutable String fields and not constants.
    ''' </summary>
    Public H1010 As String = "H@@01"
    Public H1030 As String = "H@`01"
    Public H0401 As String = "H0401"
    Public H0402 As String = "H0402"
    Public H0501 As String = "H0501"
    Public H0502 As String = "H0502"
    Public H0700 As String = "H0700"
    Public C1010 As String = "1"
    Public C1030 As String = "3"
    Public C1040 As String = "4"
    Public C5000 As String = "5"
    Public C6000 As String = "6"
    Public C7000 As String = "7"
    Public C8000 As String = "8"
    Public C7001 As String = "10"
    Public C9001 As String = "11"
    Public C9500 As String = "17"

    ''' <summary>
    ''' In VB the bound is the upper index, so this array has 31 elements, indexed 0 to MAX_VERSIONS
    ''' (30).
    ''' </summary>
    Public firmwareVersions(MAX_VERSIONS) As SoftwareVersions
    ''' <summary>
    ''' Stays "0" until some code stores a real database version.
    ''' </summary>
    Public RegionsDatabaseVersion As String = "0"

    Public ss9000xFirmwareUpgrade As Boolean
    Public ss9000xCourseUpgrade As Boolean
    Public ss9000xApUpgrade As Boolean
    Public ss9000xDemoApUpgrade As Boolean
    Public ss9000xDemoAppVersion As String
    Public ss9000xCourseDataUpgrade As Boolean
    Public course_url As String = ""
    Public course_subdir As String = ""
    Public course_username As String = ""
    Public course_password As String = ""
    ''' <summary>
    ''' Used in Desktop's title and its expiry message, so they show "USB device" until a device
    ''' name is assigned.
    ''' </summary>
    Public DeviceName As String = "USB device"

End Module
