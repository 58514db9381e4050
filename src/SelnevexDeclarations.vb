''' <summary>
''' A fixed binary layout shared by the rest of the program, plus module-level variables that hold
''' its decoded values. Each record starts with a 2-byte version field at offset 0. Every offset
''' constant is paired with an sz constant giving its byte width, and in each record an offset plus
''' its width equals the next offset. The Structures mirror these records: fixed-width fields are
''' kept as Byte arrays and text fields as Strings. Because the variables are Public and
''' module-level, every caller reads and writes the same single copies.
''' </summary>
Module SelnevexDeclarations

    Public ssUserDetails As ssDetails
    ''' <summary>
    ''' These four share one structure type but are independent values. Assigning one to another
    ''' copies the fields, yet any Byte array field still refers to the same array object.
    ''' </summary>
    Public hwDevice As deviceDetail
    Public selnevexDetails As deviceDetail
    Public RemoteDetails As deviceDetail
    Public BuggyDetails As deviceDetail

    ''' <summary>
    ''' A bound of 1070 gives 1071 entries, indexed 0 to 1070. Each entry's array fields stay
    ''' Nothing until they are assigned.
    ''' </summary>
    Public ssCourseList(1070) As CourseList
    Public ssCourseData As CourseData

    ''' <summary>
    ''' A bound of 9 gives 10 game list entries, indexed 0 to 9.
    ''' </summary>
    Public ssGameList(9) As GameList
    Public ssGameScore As GameScore
    ''' <summary>
    ''' A bound of 17 gives 18 entries, one per hole. This matches the 18 six-byte hole records in
    ''' the game score layout.
    ''' </summary>
    Public ssHoleScore(17) As HoleScores

    'data items
    Public Const COURSE_INFO As Integer = 0
    ''' <summary>
    ''' Course record fields are packed back to back. For example, COURSE_NAME at 12 plus its width
    ''' of 30 gives 42, which is COURSE_ADDRESS. Widening any field therefore means shifting every
    ''' later offset.
    ''' </summary>
    Public Const szCOURSE_INFO As Integer = 2
    Public Const COURSE_SLOT As Integer = 2
    Public Const szCOURSE_SLOT As Integer = 2
    Public Const COURSE_WEB_ID As Integer = 4
    Public Const szCOURSE_WEB_ID As Integer = 4
    Public Const COURSE_MAPPED_VERSION As Integer = 8
    Public Const szCOURSE_MAPPED_VERSION As Integer = 2
    Public Const COURSE_MAPPED_DATE As Integer = 10
    Public Const szCOURSE_MAPPED_DATE As Integer = 2
    Public Const COURSE_NAME As Integer = 12
    Public Const szCOURSE_NAME As Integer = 30
    Public Const COURSE_ADDRESS As Integer = 42
    Public Const szCOURSE_ADDRESS As Integer = 40
    Public Const COURSE_TELEPHONE As Integer = 82
    Public Const szCOURSE_TELEPHONE As Integer = 16
    Public Const COURSE_PRO_NAME As Integer = 98
    Public Const szCOURSE_PRO_NAME As Integer = 16
    Public Const COURSE_MALE_PAR As Integer = 114
    Public Const szCOURSE_MALE_PAR As Integer = 9
    Public Const COURSE_FEMALE_PAR As Integer = 123
    Public Const szCOURSE_FEMALE_PAR As Integer = 9
    ''' <summary>
    ''' 132 + 2688 = 2820, where STROKE_INDEX begins. Its 80 bytes end the course record at 2900.
    ''' </summary>
    Public Const COURSE_DATA As Integer = 132
    Public Const szCOURSE_DATA As Integer = 2688
    Public Const STROKE_INDEX As Integer = 2820
    Public Const szSTROKE_INDEX As Integer = 80

    ''' <summary>
    ''' Same offset and width as COURSE_SLOT.
    ''' </summary>
    Public Const COURSE_SLOT_POSITION As Integer = 2
    Public Const szCOURSE_SLOT_POSITION As Integer = 2

    ''' <summary>
    ''' Has the same value as COURSE_ADDRESS, so the two cannot be fields of the same record. In
    ''' CourseList order, offset 42 is where the 30-byte name that starts at 12 ends.
    ''' </summary>
    Public Const COURSE_GAME_SCORE As Integer = 42
    Public Const szCOURSE_GAME_SCORE As Integer = 2

    ''' <summary>
    ''' Starting points 38 bytes apart.
    ''' </summary>
    Public Const MALE_STROKE_POSITION As Integer = 0
    Public Const FEMALE_STROKE_POSITION As Integer = 38

    ''' <summary>
    ''' Device info record: fields run from 0 to 156, where the 28-byte SS_CLUBS field ends.
    ''' Latitude and longitude take 6 bytes each, at 112 and 118.
    ''' </summary>
    Public Const INFO_VERSION As Integer = 0
    Public Const szINFO_VERSION As Integer = 2
    Public Const SW_VERSION As Integer = 2
    Public Const szSW_VERSION As Integer = 4
    Public Const HW_VERSION As Integer = 6
    Public Const szHW_VERSION As Integer = 4
    ''' <summary>
    ''' The serial number takes 10 raw bytes, but ssDetails stores it as a String, so it must be
    ''' converted at these boundaries.
    ''' </summary>
    Public Const SS_SERIAL_NUMBER As Integer = 10
    Public Const szSS_SERIAL_NUMBER As Integer = 10
    Public Const REG_DATE As Integer = 20
    Public Const szREG_DATE As Integer = 2
    Public Const OWNER_NAME As Integer = 22
    Public Const szOWNER_NAME As Integer = 30

    Public Const OWNER_ADDRESS As Integer = 52
    Public Const szOWNER_ADDRESS As Integer = 40

    Public Const OWNER_TELEPHONE As Integer = 92
    Public Const szOWNER_TELEPHONE As Integer = 16

    Public Const ON_TIME As Integer = 108
    Public Const szON_TIME As Integer = 4

    Public Const SS_LATITUDE As Integer = 112
    Public Const szSS_LATITUDE As Integer = 6

    Public Const SS_LONGITUDE As Integer = 118
    Public Const szSS_LONGITUDE As Integer = 6

    Public Const SS_FEATURES As Integer = 124
    Public Const szSS_FEATURES As Integer = 4

    Public Const SS_CLUBS As Integer = 128
    Public Const szSS_CLUBS As Integer = 28

    ''' <summary>
    ''' Remote record: version, serial, model, software, hardware and bootloader fields, 20 bytes in
    ''' all.
    ''' </summary>
    Public Const REMOTE_INFO_VERSION As Integer = 0
    Public Const szREMOTE_INFO_VERSION As Integer = 2

    Public Const REMOTE_SERIAL_NUMBER As Integer = 2
    Public Const szREMOTE_SERIAL_NUMBER As Integer = 4

    Public Const REMOTE_MODEL_ID As Integer = 6
    Public Const szREMOTE_MODEL_ID As Integer = 2

    Public Const REMOTE_SW_VERSION As Integer = 8
    Public Const szREMOTE_SW_VERSION As Integer = 4

    Public Const REMOTE_HW_VERSION As Integer = 12
    Public Const szREMOTE_HW_VERSION As Integer = 4

    Public Const REMOTE_BOOTLOADER_VERSION As Integer = 16
    Public Const szREMOTE_BOOTLOADER_VERSION As Integer = 4

    ''' <summary>
    ''' Remote PIN record: a 2-byte version followed by a 4-byte PIN field, 6 bytes in all.
    ''' </summary>
    Public Const REMOTE_PIN_INFO_VERSION As Integer = 0
    Public Const szREMOTE_PIN_INFO_VERSION As Integer = 2

    Public Const REMOTE_PIN_NUMBER As Integer = 2
    Public Const szREMOTE_PIN_NUMBER As Integer = 4

    ''' <summary>
    ''' Device record: 16 bytes, ending with the 2-byte model ID at 14.
    ''' </summary>
    Public Const DEVICE_INFO_VERSION As Integer = 0
    Public Const szDEVICE_INFO_VERSION As Integer = 2

    Public Const DEVICE_SW_VERSION As Integer = 2
    Public Const szDEVICE_SW_VERSION As Integer = 4

    Public Const DEVICE_HW_VERSION As Integer = 6
    Public Const szDEVICE_HW_VERSION As Integer = 4

    Public Const DEVICE_BL_VERSION As Integer = 10
    Public Const szDEVICE_BL_VERSION As Integer = 4

    Public Const DEVICE_MODEL_ID As Integer = 14
    Public Const szDEVICE_MODEL_ID As Integer = 2

    ''' <summary>
    ''' Binary version record: 12 bytes, with the type code at 2 to 4.
    ''' </summary>
    Public Const BINARY_VERSION_INFO_VERSION As Integer = 0
    Public Const szBINARY_VERSION_INFO_VERSION As Integer = 2

    Public Const BINARY_TYPE As Integer = 2
    Public Const szBINARY_TYPE As Integer = 2

    Public Const SW_BINARY_VERSION As Integer = 4
    Public Const szSW_BINARY_VERSION As Integer = 4

    Public Const HW_BINARY_VERSION As Integer = 8
    Public Const szHW_BINARY_VERSION As Integer = 4

    ''' <summary>
    ''' Game list entry: 40 bytes, ending with the 30-byte course name at 10.
    ''' </summary>
    Public Const GAME_LIST_VERSION As Integer = 0
    Public Const szGAME_LIST_VERSION As Integer = 2

    Public Const GAME_SLOT_POSITION As Integer = 2
    Public Const szGAME_SLOT_POSITION As Integer = 2

    Public Const GAME_COURSE_WEB_ID As Integer = 4
    Public Const szGAME_COURSE_WEB_ID As Integer = 4

    Public Const GAME_DATE As Integer = 8
    Public Const szGAME_DATE As Integer = 2

    Public Const GAME_COURSE_NAME As Integer = 10
    Public Const szGAME_COURSE_NAME As Integer = 30

    ''' <summary>
    ''' Game score header: fills bytes 0 to 32. Both par fields are 9 bytes wide.
    ''' </summary>
    Public Const GAME_SCORE_VERSION As Integer = 0
    Public Const szGAME_SCORE_VERSION As Integer = 2

    Public Const GAME_SCORE_SLOT_POSITION As Integer = 2
    Public Const szGAME_SCORE_SLOT_POSITION As Integer = 2

    Public Const GAME_SCORE_MALE_PAR As Integer = 4
    Public Const szGAME_SCORE_MALE_PAR As Integer = 9

    Public Const GAME_SCORE_FEMALE_PAR As Integer = 13
    Public Const szGAME_SCORE_FEMALE_PAR As Integer = 9

    Public Const GAME_SCORE_GAME_ID As Integer = 22
    Public Const szGAME_SCORE_GAME_ID As Integer = 4

    Public Const GAME_SCORE_GAME_DATE As Integer = 26
    Public Const szGAME_SCORE_GAME_DATE As Integer = 2

    Public Const GAME_SCORE_WEB_ID As Integer = 28
    Public Const szGAME_SCORE_WEB_ID As Integer = 4

    ''' <summary>
    ''' These five fields form the first hole's record at 32 to 38: 1 + 1 + 1 + 1 + 2 = 6 bytes.
    ''' </summary>
    Public Const GAME_SCORE_BIT_MAP As Integer = 32
    Public Const szGAME_SCORE_BIT_MAP As Integer = 1

    Public Const GAME_SCORE_SHOTS_TAKEN As Integer = 33
    Public Const szGAME_SCORE_SHOTS_TAKEN As Integer = 1

    Public Const GAME_SCORE_PUTTS_TAKEN As Integer = 34
    Public Const szGAME_SCORE_PUTTS_TAKEN As Integer = 1

    Public Const GAME_SCORE_PENALTIES_TAKEN As Integer = 35
    Public Const szGAME_SCORE_PENALTIES_TAKEN As Integer = 1

    Public Const GAME_SCORE_DRIVE_DISTANCE As Integer = 36
    Public Const szGAME_SCORE_DRIVE_DISTANCE As Integer = 2

    ''' <summary>
    ''' 140 = 32 + 18 × 6, so the time field starts right after 18 consecutive hole records.
    ''' </summary>
    Public Const GAME_TIME_UTC As Integer = 140
    Public Const szGAME_TIME_UTC As Integer = 4

    ''' <summary>
    ''' The width constants for handicap, score type and gender drop the GAME_ prefix. Search for
    ''' szHANDICAP, szSCORE_TYPE and szGENDER.
    ''' </summary>
    Public Const GAME_HANDICAP As Integer = 144
    Public Const szHANDICAP As Integer = 1

    Public Const GAME_SCORE_TYPE As Integer = 145
    Public Const szSCORE_TYPE As Integer = 1

    Public Const GAME_GENDER As Integer = 146
    Public Const szGENDER As Integer = 1

    ''' <summary>
    ''' Ends the game score record at 187. This width of 40 is half of szSTROKE_INDEX in the course
    ''' record.
    ''' </summary>
    Public Const GAME_STROKE_INDEX As Integer = 147
    Public Const szGAME_STROKE_INDEX As Integer = 40

    ''' <summary>
    ''' Upgrade command codes are numbered 0 to 4.
    ''' </summary>
    Public Const SET_UPGRADE_TYPE_DFF_UPGRADE As Integer = 0
    Public Const SET_UPGRADE_TYPE_ENTER_DFU As Integer = 1
    Public Const SET_UPGRADE_TYPE_REBOOT As Integer = 2
    Public Const SET_UPGRADE_TYPE_REMOTE As Integer = 3
    Public Const SET_UPGRADE_TYPE_MC As Integer = 4


    ''' <summary>
    ''' Binary type codes are also 0 to 4. Remote is 3 and MC is 4 in both this set and the upgrade
    ''' set.
    ''' </summary>
    Public Const BINARY_TYPE_FIRMWARE_DOWNLOAD As Integer = 0
    Public Const BINARY_TYPE_SPLASH_IMAGE As Integer = 1
    Public Const BINARY_TYPE_SELNEVEX_FIRMWARE As Integer = 2
    Public Const BINARY_TYPE_REMOTE_FIRMWARE As Integer = 3
    Public Const BINARY_TYPE_MC_FIRMWARE As Integer = 4

    ''' <summary>
    ''' Fields declared with Dim inside a Structure are Public. Text fields here are Strings, while
    ''' the device layout gives them fixed widths: 30 for the name, 40 for the address and 16 for
    ''' the telephone.
    ''' </summary>
    Structure ssDetails
        Dim info_version As Byte()
        Dim sw_version As Byte()
        Dim hw_version As Byte()
        Dim serial_number As String
        Dim reg_date As Byte()
        Dim owners_name As String
        Dim owners_address As String
        Dim owners_telephone As String
        Dim features As Byte()
        Dim clubs As Byte()
        Dim decimal_serial_number As String
        Dim model_id As String
        Dim hw_id As String
        Dim binary_image_type As Integer
        ''' <summary>
        ''' Integer here but Byte in deviceDetail. Both can hold the 0 to 4 upgrade codes.
        ''' </summary>
        Dim upgrade_command As Integer
    End Structure
    Structure deviceDetail
        Dim info_version As Byte()
        Dim serial_number As String
        Dim model_id As Byte()
        Dim sw_version As Byte()
        Dim hw_version As Byte()
        Dim fm_version As String
        Dim ap_version As String
        Dim course_version As String
        Dim course_data_version As String
        Dim boot_loader_version As Byte()
        Dim decimal_serial_number As String
        Dim hw_id As String
        Dim remote_pin As Byte()
        Dim binary_image_type As Integer
        ''' <summary>
        ''' A Byte holds 0 to 255, so any larger value cannot be stored here.
        ''' </summary>
        Dim upgrade_command As Byte
    End Structure

    ''' <summary>
    ''' Fields stay raw byte arrays, sized by the GAME_ list widths: 2, 2, 4, 2 and 30.
    ''' </summary>
    Structure GameList
        Dim game_list_version As Byte()
        Dim game_slot As Byte()
        Dim web_id As Byte()
        Dim game_date As Byte()
        Dim course_name As Byte()
    End Structure

    Structure CourseList
        Dim course_slot As Byte()
        Dim web_id As Byte()
        Dim mapped_version As Byte()
        Dim mapped_date As Byte()
        Dim course_name As Byte()
        Dim game_valid As Byte()
    End Structure

    ''' <summary>
    ''' Three single Bytes plus a 2-byte drive distance make the 6-byte hole record.
    ''' </summary>
    Structure HoleScores
        Dim ScoreBitmap As Byte
        Dim ShotsTaken As Byte
        Dim Puttstaken As Byte
        Dim Penalties As Byte
        Dim DriveDistance As Byte()
    End Structure

    Structure GameScore
        Dim game_version As Byte()
        Dim course_slot_position As Byte()
        Dim male_par As Byte()
        Dim female_par As Byte()
        Dim game_id As Byte()
        Dim game_date As Byte()
        Dim course_web_id As Byte()
        ''' <summary>
        ''' Despite sharing its name with the HoleScores structure, this field is a plain Byte
        ''' array.
        ''' </summary>
        Dim HoleScores As Byte()
        Dim TimeUtc As Byte()
        Dim Handicap As Byte
        Dim ScoreType As Byte
        Dim Gender As Byte
        Dim StrokeIndex As Byte()

    End Structure
    ''' <summary>
    ''' The Byte array fields follow the course record's widths.
    ''' </summary>
    Structure CourseData
        Dim info_version As Byte()
        Dim slot_position As Byte()
        Dim course_id As Byte()
        Dim mapped_version As Byte()
        Dim mapped_date As Byte()
        Dim name As String
        Dim address As String
        Dim telephone As String
        Dim pro_name As String
        Dim male_par As Byte()
        Dim female_par As Byte()
        Dim course_data As Byte()
        Dim stroke_index As Byte()
        Dim city As String
        Dim postcode As String
        Dim region As String
        Dim country As String
        Dim facsimile As String
        Dim website As String
        Dim email As String
        Dim pro_email As String
    End Structure

End Module
