''' <summary>
''' Resolves country and region codes to display names and fills the country and region drop-downs
''' from one of two sources: the built-in arrays filled by the module's shared constructor, or the
''' rows RestoreCountryRegions reads from a comma-separated file into CountryRegionList. Every
''' lookup and fill method tests CountryRegionList.Count first and then uses one source entirely, so
''' loading or clearing the list switches the whole module at once. Codes are text and are matched
''' by exact equality. AddCountriesToCountryComboBox must bind the country box, which makes each
''' code its SelectedValue, before AddRegionsToRegionComboBox reads that selection. Boxes filled
''' before the file loads keep their built-in entries until they are filled again.
''' </summary>
Module Regions

    ''' <summary>
    ''' Holds the rows read from regions.db by RestoreCountryRegions. As soon as it has at least one
    ''' row, every lookup and drop-down in this module uses it and ignores the built-in Countries
    ''' and LocalRegion tables completely.
    ''' </summary>
    Public CountryRegionList As New ArrayList
    ''' <summary>
    ''' This is the highest index of Countries, not the number of countries. VB array declarations
    ''' take an upper bound, so 193 gives 194 rows, indexes 0 to 193. Every loop over Countries runs
    ''' up to and including this value.
    ''' </summary>
    Public CountryCount As Integer = 193
    ''' <summary>
    ''' Must stay declared after CountryCount. Field initialisers run in source order, so
    ''' CountryCount is already 193 when this array is allocated. Column 0 holds the country code as
    ''' text and column 1 holds the display name.
    ''' </summary>
    Public Countries(CountryCount, 1) As String
    ''' <summary>
    ''' Highest index of LocalRegion, not a count. 533 gives 534 rows, indexes 0 to 533, and the
    ''' region loops run up to and including this value.
    ''' </summary>
    Public RegionCount As Integer = 533
    ''' <summary>
    ''' Must stay declared after RegionCount for the same initialisation-order reason as Countries.
    ''' Column 0 is the country code from Countries, column 1 is the region code within that
    ''' country, and column 2 is the region name.
    ''' </summary>
    Public LocalRegion(RegionCount, 2) As String

    ''' <summary>
    ''' Runs once, before the first use of any member of this module, so the built-in tables are
    ''' filled before any lookup or drop-down code can read them. Fields are initialised before this
    ''' body runs, which is why the array bounds above are already fixed when these assignments
    ''' execute.
    ''' </summary>
    Sub New()

        'Countries has been arranged in alphabetical order of country name as apposed to the corresponding CountryCode, CountryNames are diplayed in combo boxes
        Countries(0, 0) = "1"
        ' Each country code is its row index plus one, written as text. For example, row 182 holds
        ' code "183", United States of America. Codes are compared as strings everywhere, so "183"
        ' matches but "0183" does not.
        Countries(0, 1) = "Afghanistan"

        ' The code strings rise by one per row, from "1" to "194", with no gaps and no repeats.
        ' GetCountryName stops at the first row whose code matches, so a second row that reused a
        ' code could never be returned.
        Countries(1, 0) = "2"
        ' Users see only the name column. The drop-down binds its value to the code column, so
        ' changing a name alters the displayed text but leaves stored codes and the links from
        ' LocalRegion untouched.
        Countries(1, 1) = "Albaniaa"

        Countries(2, 0) = "3"
        ' No LocalRegion row uses code "3", because the region groups begin at "4". With the
        ' built-in data, choosing Algeria gives a region box that holds only -- All --.
        Countries(2, 1) = "Algeria"

        Countries(3, 0) = "4"
        ' GetCountryName("4") matches on the fourth pass of its loop, with I = 3, and returns this
        ' name. LocalRegion rows 0 to 3 carry this code in their country column.
        Countries(3, 1) = "Andorra"

        Countries(4, 0) = "5"
        ' Code "5" is the country column of LocalRegion rows 4 to 20. Selecting Angola therefore
        ' gives a region box with 18 entries: -- All -- followed by 17 regions.
        Countries(4, 1) = "Angola"


        Countries(5, 0) = "6"
        ' Code "6" owns six region rows, 21 to 26, so the region box for Antigua and Barbuda holds
        ' seven entries, -- All -- included.
        Countries(5, 1) = "Antigua and Barbuda"

        Countries(6, 0) = "7"
        ' Code "7" falls in the gap between region groups "6" and "8". Choosing Argentina leaves
        ' the built-in region box with -- All -- alone, and GetRegionName("7", any code) scans all
        ' 534 rows and returns "".
        Countries(6, 1) = "Argentina"

        Countries(7, 0) = "8"
        Countries(7, 1) = "Armenia"

        Countries(8, 0) = "9"
        ' The built-in country box is filled in row order, so its SelectedIndex equals the row
        ' index. Index 8 selects this row, and SelectedValue is then "9".
        Countries(8, 1) = "Australia"

        Countries(9, 0) = "10"
        ' Code "10" is compared as text, so it never matches "1", "010" or " 10". A caller holding
        ' a number has to turn it into exactly this string before calling GetCountryName or
        ' GetRegionName.
        Countries(9, 1) = "Austria"


        Countries(10, 0) = "11"
        Countries(10, 1) = "Azerbaijan"


        Countries(11, 0) = "12"
        ' Code "12" owns LocalRegion rows 54 to 67. Their region codes run from 1 to 14 in row
        ' order, so for this country the drop-down order and the code order are the same.
        Countries(11, 1) = "Bahamas"

        Countries(12, 0) = "13"
        Countries(12, 1) = "Bahrain"

        Countries(13, 0) = "14"
        ' Code "14" has four region rows, 68 to 71, which carry region codes 4, 2, 3 and 1 in that
        ' order. The drop-down lists them in that row order.
        Countries(13, 1) = "Bangladesh"

        Countries(14, 0) = "15"
        Countries(14, 1) = "Barbados"


        Countries(15, 0) = "16"
        Countries(15, 1) = "Belarus"

        Countries(16, 0) = "17"
        Countries(16, 1) = "Belgium"

        Countries(17, 0) = "18"
        Countries(17, 1) = "Belize"

        Countries(18, 0) = "19"
        Countries(18, 1) = "Benin"

        Countries(19, 0) = "20"
        Countries(19, 1) = "Bhutan"

        Countries(20, 0) = "21"
        Countries(20, 1) = "Bolivia"

        Countries(21, 0) = "22"
        Countries(21, 1) = "Bosnia and Herzegovina"

        Countries(22, 0) = "23"
        Countries(22, 1) = "Botswana"

        Countries(23, 0) = "24"
        Countries(23, 1) = "Brazil"

        Countries(24, 0) = "25"
        Countries(24, 1) = "Brunei"

        Countries(25, 0) = "26"
        Countries(25, 1) = "Bulgaria"

        Countries(26, 0) = "27"
        Countries(26, 1) = "Burkina Faso"

        Countries(27, 0) = "28"
        Countries(27, 1) = "Burma/Myanmar"

        Countries(28, 0) = "29"
        Countries(28, 1) = "Burundi"

        Countries(29, 0) = "30"
        Countries(29, 1) = "Cambodia"

        Countries(30, 0) = "31"
        Countries(30, 1) = "Cameroon"

        Countries(31, 0) = "32"
        ' Canada's code "32" is the country column of LocalRegion rows 141 to 152.
        ' GetRegionName("32", "11") passes the country test first at row 141, then matches the
        ' region at row 151 and returns Saskatchewan.
        Countries(31, 1) = "Canada"

        Countries(32, 0) = "33"
        Countries(32, 1) = "Cape Verde"

        Countries(33, 0) = "34"
        Countries(33, 1) = "Central African Republic"

        Countries(34, 0) = "35"
        Countries(34, 1) = "Chad"

        Countries(35, 0) = "36"
        Countries(35, 1) = "Chile"

        Countries(36, 0) = "37"
        ' Code "37" has 32 region rows, 153 to 184, so China's region box holds 33 entries once --
        ' All -- is counted.
        Countries(36, 1) = "China"

        Countries(37, 0) = "38"
        Countries(37, 1) = "Colombia"

        Countries(38, 0) = "39"
        Countries(38, 1) = "Comoros"

        Countries(39, 0) = "40"
        Countries(39, 1) = "Congo"

        Countries(40, 0) = "41"
        Countries(40, 1) = "Costa Rica"

        Countries(41, 0) = "42"
        Countries(41, 1) = "Cote d'Ivoire/Ivory Coast"

        Countries(42, 0) = "43"
        Countries(42, 1) = "Croatia"

        Countries(43, 0) = "44"
        Countries(43, 1) = "Cuba"

        Countries(44, 0) = "45"
        Countries(44, 1) = "Cyprus"

        Countries(45, 0) = "46"
        Countries(45, 1) = "Czech Republic"

        Countries(46, 0) = "47"
        Countries(46, 1) = "Denmark"

        Countries(47, 0) = "48"
        Countries(47, 1) = "Djibouti"

        Countries(48, 0) = "49"
        Countries(48, 1) = "Dominica"

        Countries(49, 0) = "50"
        Countries(49, 1) = "Dominican Republic"

        Countries(50, 0) = "51"
        Countries(50, 1) = "East Timor"

        Countries(51, 0) = "52"
        Countries(51, 1) = "Ecuador"

        Countries(52, 0) = "53"
        Countries(52, 1) = "Egypt"

        Countries(53, 0) = "54"
        Countries(53, 1) = "El Salvador"

        Countries(54, 0) = "55"
        Countries(54, 1) = "Equatorial Guinea"

        Countries(55, 0) = "56"
        Countries(55, 1) = "Eritrea"

        Countries(56, 0) = "57"
        Countries(56, 1) = "Estonia"

        Countries(57, 0) = "58"
        Countries(57, 1) = "Ethiopia"

        Countries(58, 0) = "59"
        Countries(58, 1) = "Fiji"

        Countries(59, 0) = "60"
        Countries(59, 1) = "Finland"

        Countries(60, 0) = "61"
        ' GetCountryName("61") returns this name on the 61st pass of the built-in loop, with I =
        ' 60. LocalRegion rows 185 to 207 link to it.
        Countries(60, 1) = "France"

        Countries(61, 0) = "62"
        Countries(61, 1) = "Gabon"

        Countries(62, 0) = "63"
        Countries(62, 1) = "Gambia"

        Countries(63, 0) = "64"
        Countries(63, 1) = "Georgia"

        Countries(64, 0) = "65"
        ' Code "65" links to the 16 region rows 213 to 228. Each region code from 1 to 16 appears
        ' exactly once in that block.
        Countries(64, 1) = "Germany"

        Countries(65, 0) = "66"
        Countries(65, 1) = "Ghana"

        Countries(66, 0) = "67"
        Countries(66, 1) = "Greece"

        Countries(67, 0) = "68"
        Countries(67, 1) = "Grenada"

        Countries(68, 0) = "69"
        Countries(68, 1) = "Guatemala"

        Countries(69, 0) = "70"
        Countries(69, 1) = "Guinea"

        Countries(70, 0) = "71"
        Countries(70, 1) = "Guinea-Bissau"

        Countries(71, 0) = "72"
        Countries(71, 1) = "Guyana"

        Countries(72, 0) = "73"
        Countries(72, 1) = "Haiti"

        Countries(73, 0) = "74"
        Countries(73, 1) = "Honduras"

        Countries(74, 0) = "75"
        Countries(74, 1) = "Hungary"

        Countries(75, 0) = "76"
        Countries(75, 1) = "Iceland"

        Countries(76, 0) = "77"
        Countries(76, 1) = "India"

        Countries(77, 0) = "78"
        Countries(77, 1) = "Indonesia"

        Countries(78, 0) = "79"
        Countries(78, 1) = "Iran"

        Countries(79, 0) = "80"
        Countries(79, 1) = "Iraq"

        Countries(80, 0) = "81"
        Countries(80, 1) = "Ireland"

        Countries(81, 0) = "82"
        Countries(81, 1) = "Israel"

        Countries(82, 0) = "83"
        ' Code "83" has no LocalRegion rows, so with built-in data every GetRegionName call for
        ' Italy returns "", whatever region code is passed.
        Countries(82, 1) = "Italy"

        Countries(83, 0) = "84"
        Countries(83, 1) = "Jamaica"

        Countries(84, 0) = "85"
        Countries(84, 1) = "Japan"

        Countries(85, 0) = "86"
        Countries(85, 1) = "Jordan"


        Countries(86, 0) = "87"
        Countries(86, 1) = "Kazakstan"

        Countries(87, 0) = "88"
        Countries(87, 1) = "Kenya"

        Countries(88, 0) = "89"
        Countries(88, 1) = "Kiribati"

        Countries(89, 0) = "90"
        Countries(89, 1) = "Korea North"

        Countries(90, 0) = "91"
        Countries(90, 1) = "Korea South"

        Countries(91, 0) = "92"
        Countries(91, 1) = "Kuwait"

        Countries(92, 0) = "93"
        Countries(92, 1) = "Kyrgyzstan"

        Countries(93, 0) = "94"
        Countries(93, 1) = "Laos"

        Countries(94, 0) = "95"
        Countries(94, 1) = "Latvia"

        Countries(95, 0) = "96"
        Countries(95, 1) = "Lebanon"

        Countries(96, 0) = "97"
        Countries(96, 1) = "Lesotho"

        Countries(97, 0) = "98"
        Countries(97, 1) = "Liberia"

        Countries(98, 0) = "99"
        Countries(98, 1) = "Libya"

        Countries(99, 0) = "100"
        Countries(99, 1) = "Liechtenstein"

        Countries(100, 0) = "101"
        Countries(100, 1) = "Lithuania"

        Countries(101, 0) = "102"
        Countries(101, 1) = "Luxembourg"

        Countries(102, 0) = "103"
        Countries(102, 1) = "Macedonia"

        Countries(103, 0) = "104"
        Countries(103, 1) = "Madagascar"

        Countries(104, 0) = "105"
        Countries(104, 1) = "Malawi"

        Countries(105, 0) = "106"
        Countries(105, 1) = "Malaysia"

        Countries(106, 0) = "107"
        Countries(106, 1) = "Maldives"

        Countries(107, 0) = "108"
        Countries(107, 1) = "Mali"

        Countries(108, 0) = "109"
        Countries(108, 1) = "Malta"

        Countries(109, 0) = "110"
        Countries(109, 1) = "Marshall Islands"

        Countries(110, 0) = "111"
        Countries(110, 1) = "Mauritania"

        Countries(111, 0) = "112"
        Countries(111, 1) = "Mauritius"

        Countries(112, 0) = "113"
        Countries(112, 1) = "Mexico"

        Countries(113, 0) = "114"
        Countries(113, 1) = "Micronesia"

        Countries(114, 0) = "115"
        Countries(114, 1) = "Moldova"

        Countries(115, 0) = "116"
        Countries(115, 1) = "Monaco"

        Countries(116, 0) = "117"
        Countries(116, 1) = "Mongolia"

        Countries(117, 0) = "118"
        Countries(117, 1) = "Morocco"

        Countries(118, 0) = "119"
        Countries(118, 1) = "Mozambique"

        Countries(119, 0) = "120"
        Countries(119, 1) = "Namibia"

        Countries(120, 0) = "121"
        Countries(120, 1) = "Nauru"

        Countries(121, 0) = "122"
        Countries(121, 1) = "Nepal"

        Countries(122, 0) = "123"
        Countries(122, 1) = "Netherlands"

        Countries(123, 0) = "124"
        ' Code "124" has only two region rows, 315 and 316, so the New Zealand region box holds
        ' three entries.
        Countries(123, 1) = "New Zealand"

        Countries(124, 0) = "125"
        Countries(124, 1) = "Nicaragua"

        Countries(125, 0) = "126"
        Countries(125, 1) = "Niger"

        Countries(126, 0) = "127"
        Countries(126, 1) = "Nigeria"

        Countries(127, 0) = "128"
        Countries(127, 1) = "Norway"

        Countries(128, 0) = "129"
        Countries(128, 1) = "Oman"

        Countries(129, 0) = "130"
        Countries(129, 1) = "Pakistan"

        Countries(130, 0) = "131"
        Countries(130, 1) = "Palau"

        Countries(131, 0) = "132"
        Countries(131, 1) = "Panama"

        Countries(132, 0) = "133"
        Countries(132, 1) = "Papua New Guinea"

        Countries(133, 0) = "134"
        Countries(133, 1) = "Paraguay"

        Countries(134, 0) = "135"
        Countries(134, 1) = "Peru"

        Countries(135, 0) = "136"
        Countries(135, 1) = "Philippines"

        Countries(136, 0) = "137"
        Countries(136, 1) = "Poland"

        Countries(137, 0) = "138"
        Countries(137, 1) = "Portugal"

        Countries(138, 0) = "139"
        Countries(138, 1) = "Qatar"

        Countries(139, 0) = "140"
        Countries(139, 1) = "Romania"

        Countries(140, 0) = "141"
        Countries(140, 1) = "Russian Federation of the Ural Mountains"

        Countries(141, 0) = "142"
        Countries(141, 1) = "Rwanda"

        Countries(142, 0) = "143"
        Countries(142, 1) = "Saint Kitts and Nevis"

        Countries(143, 0) = "144"
        Countries(143, 1) = "Saint Lucia"

        Countries(144, 0) = "145"
        Countries(144, 1) = "Saint Vincent and the Grenadines"

        Countries(145, 0) = "146"
        Countries(145, 1) = "Samoa"

        Countries(146, 0) = "147"
        Countries(146, 1) = "San Marino"

        Countries(147, 0) = "148"
        Countries(147, 1) = "Sao Tome and Principe"

        Countries(148, 0) = "149"
        Countries(148, 1) = "Saudi Arabia"

        Countries(149, 0) = "150"
        ' Scotland has its own code, "150", separate from United Kingdom's "182", so the two
        ' region lists never mix. Selecting United Kingdom does not list Aberdeenshire, and
        ' GetRegionName("182", "1") returns Bedfordshire, not a Scottish region.
        Countries(149, 1) = "Scotland"

        Countries(150, 0) = "151"
        Countries(150, 1) = "Senegal"

        Countries(151, 0) = "152"
        Countries(151, 1) = "Seychelles"

        Countries(152, 0) = "153"
        Countries(152, 1) = "Sierra Leone"

        Countries(153, 0) = "154"
        Countries(153, 1) = "Singapore"

        Countries(154, 0) = "155"
        Countries(154, 1) = "Slovakia"

        Countries(155, 0) = "156"
        Countries(155, 1) = "Slovenia"

        Countries(156, 0) = "157"
        Countries(156, 1) = "Solomon Islands"

        Countries(157, 0) = "158"
        Countries(157, 1) = "Somalia"

        Countries(158, 0) = "159"
        Countries(158, 1) = "South Africa"

        Countries(159, 0) = "160"
        Countries(159, 1) = "Spain"

        Countries(160, 0) = "161"
        Countries(160, 1) = "Sri Lanka"

        Countries(161, 0) = "162"
        Countries(161, 1) = "Sudan"

        Countries(162, 0) = "163"
        Countries(162, 1) = "Suriname"

        Countries(163, 0) = "164"
        Countries(163, 1) = "Swaziland"

        Countries(164, 0) = "165"
        Countries(164, 1) = "Sweden"

        Countries(165, 0) = "166"
        Countries(165, 1) = "Switzerland"

        Countries(166, 0) = "167"
        Countries(166, 1) = "Syria"

        Countries(167, 0) = "168"
        Countries(167, 1) = "Taiwan"

        Countries(168, 0) = "169"
        Countries(168, 1) = "Tajikistan"

        Countries(169, 0) = "170"
        Countries(169, 1) = "Tanzania"

        Countries(170, 0) = "171"
        Countries(170, 1) = "Thailand"

        Countries(171, 0) = "172"
        Countries(171, 1) = "Togo"

        Countries(172, 0) = "173"
        Countries(172, 1) = "Tonga"

        Countries(173, 0) = "174"
        Countries(173, 1) = "Trinidad and Tobago"

        Countries(174, 0) = "175"
        Countries(174, 1) = "Tunisia"

        Countries(175, 0) = "176"
        Countries(175, 1) = "Turkey"

        Countries(176, 0) = "177"
        Countries(176, 1) = "Turkmenistan"

        Countries(177, 0) = "178"
        Countries(177, 1) = "Tuvalu"

        Countries(178, 0) = "179"
        Countries(178, 1) = "Uganda"

        Countries(179, 0) = "180"
        Countries(179, 1) = "Ukraine"

        Countries(180, 0) = "181"
        Countries(180, 1) = "United Arab Emirates"

        Countries(181, 0) = "182"
        ' GetCountryName("182") returns this name only while the built-in table is in use. Once
        ' file rows are loaded, the same code returns the name on the first file row that carries
        ' "182", or "" if no row does.
        Countries(181, 1) = "United Kingdom"

        Countries(182, 0) = "183"
        Countries(182, 1) = "United States of America"

        Countries(183, 0) = "184"
        Countries(183, 1) = "Uruguay"

        Countries(184, 0) = "185"
        Countries(184, 1) = "Uzbekistan"

        Countries(185, 0) = "186"
        Countries(185, 1) = "Vanuatu"

        Countries(186, 0) = "187"
        Countries(186, 1) = "Vatican City"

        Countries(187, 0) = "188"
        Countries(187, 1) = "Venezuela"

        Countries(188, 0) = "189"
        Countries(188, 1) = "Vietnam"

        Countries(189, 0) = "190"
        ' Code "190" links to the 13 region rows 521 to 533, which end the LocalRegion table. Its
        ' lookups therefore run almost to the end of the scan before matching.
        Countries(189, 1) = "Wales"

        Countries(190, 0) = "191"
        Countries(190, 1) = "Yemen"

        Countries(191, 0) = "192"
        Countries(191, 1) = "Yugoslavia"

        Countries(192, 0) = "193"
        ' The table's alphabetical order comes only from the order of these assignments.
        ' AddCountriesToCountryComboBox copies rows 0 to CountryCount in sequence, with no sort of
        ' its own.
        Countries(192, 1) = "Zambia"

        Countries(193, 0) = "194"
        ' This is the last row, and its index equals CountryCount. Adding a country without
        ' raising CountryCount throws IndexOutOfRangeException inside the module initialiser,
        ' which makes every member of the module unusable.
        Countries(193, 1) = "Zimbabwe"


        'Priovide a structured template of regions for each country. These regions are used only if a local regions database
        'has not been loaded. This situation will arise before the first synchronisation or CAN server reponse.

        LocalRegion(0, 0) = "4"
        ' Rows are grouped by country code in ascending order. Rows 0 to 3 use code "4", which
        ' Countries maps to Andorra. Region codes are only unique within one country, and the rows
        ' inside a group are not sorted by region code.
        LocalRegion(0, 1) = "2"
        ' The region box follows row order, not code order. For Andorra the first entry after --
        ' All -- is this row with value "2", and Costa Brava with code "1" comes second.
        LocalRegion(0, 2) = "Barcelona"

        LocalRegion(1, 0) = "4"
        LocalRegion(1, 1) = "1"
        LocalRegion(1, 2) = "Costa Brava"

        LocalRegion(2, 0) = "4"
        LocalRegion(2, 1) = "3"
        LocalRegion(2, 2) = "Costa Dorada"

        LocalRegion(3, 0) = "4"
        LocalRegion(3, 1) = "4"
        LocalRegion(3, 2) = "Pyrenees"

        ' Rows 4 to 20 use country code "5", which Countries maps to Angola.
        LocalRegion(4, 0) = "5"
        ' The 17 Angola rows use each region code from 1 to 17 exactly once, but not in row order.
        ' This first row carries "7".
        LocalRegion(4, 1) = "7"
        LocalRegion(4, 2) = "Bengo"

        LocalRegion(5, 0) = "5"
        LocalRegion(5, 1) = "13"
        LocalRegion(5, 2) = "Benguela"

        LocalRegion(6, 0) = "5"
        LocalRegion(6, 1) = "11"
        LocalRegion(6, 2) = "Bie"

        LocalRegion(7, 0) = "5"
        LocalRegion(7, 1) = "17"
        LocalRegion(7, 2) = "Cuando Cubango"

        LocalRegion(8, 0) = "5"
        LocalRegion(8, 1) = "4"
        LocalRegion(8, 2) = "Cuanza Norte"

        LocalRegion(9, 0) = "5"
        LocalRegion(9, 1) = "8"
        LocalRegion(9, 2) = "Cuanza Sul"

        LocalRegion(10, 0) = "5"
        LocalRegion(10, 1) = "16"
        LocalRegion(10, 2) = "Cunene"

        LocalRegion(11, 0) = "5"
        LocalRegion(11, 1) = "12"
        LocalRegion(11, 2) = "Huambo"

        LocalRegion(12, 0) = "5"
        LocalRegion(12, 1) = "15"
        LocalRegion(12, 2) = "Huila"

        LocalRegion(13, 0) = "5"
        LocalRegion(13, 1) = "3"
        ' GetRegionName("5", "3") passes the country test at rows 4 to 12 without a region match,
        ' then matches at row 13 and returns Luanda.
        LocalRegion(13, 2) = "Luanda"

        LocalRegion(14, 0) = "5"
        LocalRegion(14, 1) = "6"
        LocalRegion(14, 2) = "Lunda Norte"

        LocalRegion(15, 0) = "5"
        LocalRegion(15, 1) = "9"
        LocalRegion(15, 2) = "Lunda Sul"

        LocalRegion(16, 0) = "5"
        LocalRegion(16, 1) = "5"
        LocalRegion(16, 2) = "Malanje"

        LocalRegion(17, 0) = "5"
        LocalRegion(17, 1) = "10"
        LocalRegion(17, 2) = "Moxico"

        LocalRegion(18, 0) = "5"
        LocalRegion(18, 1) = "14"
        LocalRegion(18, 2) = "Namibe"

        LocalRegion(19, 0) = "5"
        LocalRegion(19, 1) = "2"
        LocalRegion(19, 2) = "Uige"

        LocalRegion(20, 0) = "5"
        LocalRegion(20, 1) = "1"
        LocalRegion(20, 2) = "Zaire"

        ' Rows 21 to 26 use country code "6", which Countries maps to Antigua and Barbuda.
        LocalRegion(21, 0) = "6"
        ' Region codes 1 to 6 are each used once within the Antigua and Barbuda block, in the row
        ' order 3, 2, 6, 5, 1, 4.
        LocalRegion(21, 1) = "3"
        LocalRegion(21, 2) = "ST.George"

        LocalRegion(22, 0) = "6"
        LocalRegion(22, 1) = "2"
        LocalRegion(22, 2) = "ST.John"

        LocalRegion(23, 0) = "6"
        LocalRegion(23, 1) = "6"
        LocalRegion(23, 2) = "ST.Mary"

        LocalRegion(24, 0) = "6"
        LocalRegion(24, 1) = "5"
        LocalRegion(24, 2) = "ST.Paul"

        LocalRegion(25, 0) = "6"
        LocalRegion(25, 1) = "1"
        LocalRegion(25, 2) = "ST.Peter"

        LocalRegion(26, 0) = "6"
        LocalRegion(26, 1) = "4"
        LocalRegion(26, 2) = "ST.Philip"

        ' Rows 27 to 36 use country code "8", which Countries maps to Armenia.
        LocalRegion(27, 0) = "8"
        LocalRegion(27, 1) = "4"
        LocalRegion(27, 2) = "Aragatsotn"

        LocalRegion(28, 0) = "8"
        LocalRegion(28, 1) = "6"
        LocalRegion(28, 2) = "Armavir"

        LocalRegion(29, 0) = "8"
        LocalRegion(29, 1) = "8"
        LocalRegion(29, 2) = "Geghark' Unik'"

        LocalRegion(30, 0) = "8"
        LocalRegion(30, 1) = "5"
        LocalRegion(30, 2) = "Kotayk'"

        LocalRegion(31, 0) = "8"
        LocalRegion(31, 1) = "2"
        LocalRegion(31, 2) = "Lorri"

        LocalRegion(32, 0) = "8"
        LocalRegion(32, 1) = "1"
        LocalRegion(32, 2) = "Shirak"

        LocalRegion(33, 0) = "8"
        LocalRegion(33, 1) = "10"
        ' Region code "10" is compared as text, so GetRegionName("8", "10") matches only this row.
        ' Row 32's "1" does not match it.
        LocalRegion(33, 2) = "Syunik'"

        LocalRegion(34, 0) = "8"
        LocalRegion(34, 1) = "3"
        LocalRegion(34, 2) = "Tavush"

        LocalRegion(35, 0) = "8"
        LocalRegion(35, 1) = "9"
        LocalRegion(35, 2) = "Vayots' Dzor"

        LocalRegion(36, 0) = "8"
        LocalRegion(36, 1) = "7"
        LocalRegion(36, 2) = "Yerevan Ararat"

        ' Rows 37 to 44 use country code "9", which Countries maps to Australia.
        ' GetRegionName("9", "5") returns New South Wales from row 38.
        LocalRegion(37, 0) = "9"
        LocalRegion(37, 1) = "7"
        LocalRegion(37, 2) = "ACT"

        LocalRegion(38, 0) = "9"
        LocalRegion(38, 1) = "5"
        LocalRegion(38, 2) = "New South Wales"

        LocalRegion(39, 0) = "9"
        LocalRegion(39, 1) = "3"
        LocalRegion(39, 2) = "Northern Territory"

        LocalRegion(40, 0) = "9"
        LocalRegion(40, 1) = "4"
        LocalRegion(40, 2) = "Queensland"

        LocalRegion(41, 0) = "9"
        LocalRegion(41, 1) = "1"
        LocalRegion(41, 2) = "South Australia"

        LocalRegion(42, 0) = "9"
        LocalRegion(42, 1) = "6"
        LocalRegion(42, 2) = "Tasmania"

        LocalRegion(43, 0) = "9"
        LocalRegion(43, 1) = "8"
        LocalRegion(43, 2) = "Victoria"

        LocalRegion(44, 0) = "9"
        LocalRegion(44, 1) = "2"
        LocalRegion(44, 2) = "Western Australia"

        ' Rows 45 to 53 use country code "10", which Countries maps to Austria.
        LocalRegion(45, 0) = "10"
        LocalRegion(45, 1) = "8"
        ' Each Austria row carries a distinct region code from 1 to 9. A lookup for any other
        ' region code under "10" reads to the end of the table and returns "".
        LocalRegion(45, 2) = "Burgen-Land"

        LocalRegion(46, 0) = "10"
        LocalRegion(46, 1) = "6"
        LocalRegion(46, 2) = "Karnten"

        LocalRegion(47, 0) = "10"
        LocalRegion(47, 1) = "2"
        LocalRegion(47, 2) = "Niederosterreich"

        LocalRegion(48, 0) = "10"
        LocalRegion(48, 1) = "1"
        LocalRegion(48, 2) = "Oberosterreich"

        LocalRegion(49, 0) = "10"
        LocalRegion(49, 1) = "4"
        LocalRegion(49, 2) = "Salzburg"

        LocalRegion(50, 0) = "10"
        LocalRegion(50, 1) = "7"
        LocalRegion(50, 2) = "Steiermark"

        LocalRegion(51, 0) = "10"
        LocalRegion(51, 1) = "5"
        LocalRegion(51, 2) = "Tirol"

        LocalRegion(52, 0) = "10"
        LocalRegion(52, 1) = "9"
        LocalRegion(52, 2) = "Vorarlberg"

        LocalRegion(53, 0) = "10"
        LocalRegion(53, 1) = "3"
        LocalRegion(53, 2) = "Wien"

        ' Rows 54 to 67 use country code "12", which Countries maps to Bahamas.
        LocalRegion(54, 0) = "12"
        LocalRegion(54, 1) = "1"
        ' In this block region code and row position agree, so row 54 + (code - 1) holds each
        ' code. For example, code "5" sits at row 58.
        LocalRegion(54, 2) = "Aruba"

        LocalRegion(55, 0) = "12"
        LocalRegion(55, 1) = "2"
        LocalRegion(55, 2) = "Bahamas"

        LocalRegion(56, 0) = "12"
        LocalRegion(56, 1) = "3"
        LocalRegion(56, 2) = "Barbados"

        LocalRegion(57, 0) = "12"
        LocalRegion(57, 1) = "4"
        LocalRegion(57, 2) = "Bermuda"

        LocalRegion(58, 0) = "12"
        LocalRegion(58, 1) = "5"
        LocalRegion(58, 2) = "Cayman Islands"

        LocalRegion(59, 0) = "12"
        LocalRegion(59, 1) = "6"
        LocalRegion(59, 2) = "Costa Rica"

        LocalRegion(60, 0) = "12"
        LocalRegion(60, 1) = "7"
        LocalRegion(60, 2) = "Curacao"

        LocalRegion(61, 0) = "12"
        LocalRegion(61, 1) = "8"
        LocalRegion(61, 2) = "Dominican Republic"

        LocalRegion(62, 0) = "12"
        LocalRegion(62, 1) = "9"
        LocalRegion(62, 2) = "Jamaica"

        LocalRegion(63, 0) = "12"
        LocalRegion(63, 1) = "10"
        LocalRegion(63, 2) = "Puerto Rico"

        LocalRegion(64, 0) = "12"
        LocalRegion(64, 1) = "11"
        LocalRegion(64, 2) = "St. Kitts & Nevis"

        LocalRegion(65, 0) = "12"
        LocalRegion(65, 1) = "12"
        LocalRegion(65, 2) = "Trinidad & Tobago"

        LocalRegion(66, 0) = "12"
        LocalRegion(66, 1) = "13"
        LocalRegion(66, 2) = "Turks & Caicos Islands"

        LocalRegion(67, 0) = "12"
        LocalRegion(67, 1) = "14"
        LocalRegion(67, 2) = "U.S Virgin Islands"

        ' Rows 68 to 71 use country code "14", which Countries maps to Bangladesh.
        LocalRegion(68, 0) = "14"
        LocalRegion(68, 1) = "4"
        LocalRegion(68, 2) = "Chittagong"

        LocalRegion(69, 0) = "14"
        LocalRegion(69, 1) = "2"
        LocalRegion(69, 2) = "Dhaka"

        LocalRegion(70, 0) = "14"
        LocalRegion(70, 1) = "3"
        LocalRegion(70, 2) = "Khulna"

        LocalRegion(71, 0) = "14"
        LocalRegion(71, 1) = "1"
        LocalRegion(71, 2) = "Rajshahi"

        ' Rows 72 to 77 use country code "16", which Countries maps to Belarus.
        LocalRegion(72, 0) = "16"
        LocalRegion(72, 1) = "5"
        LocalRegion(72, 2) = "Brestskaya"

        LocalRegion(73, 0) = "16"
        LocalRegion(73, 1) = "6"
        LocalRegion(73, 2) = "Homyel'skaya"

        LocalRegion(74, 0) = "16"
        LocalRegion(74, 1) = "2"
        LocalRegion(74, 2) = "Hrodzyenskaya"

        LocalRegion(75, 0) = "16"
        LocalRegion(75, 1) = "4"
        LocalRegion(75, 2) = "Mahilyowskaya"

        LocalRegion(76, 0) = "16"
        LocalRegion(76, 1) = "3"
        LocalRegion(76, 2) = "Minskaya"

        LocalRegion(77, 0) = "16"
        LocalRegion(77, 1) = "1"
        LocalRegion(77, 2) = "Vitsyebskaya"

        ' Rows 78 to 85 use country code "17", which Countries maps to Belgium.
        LocalRegion(78, 0) = "17"
        LocalRegion(78, 1) = "1"
        ' The Belgium rows run from code 1 to 8 in order, so drop-down index n, from 1 to 8,
        ' carries region code n.
        LocalRegion(78, 2) = "Antwerpen"

        LocalRegion(79, 0) = "17"
        LocalRegion(79, 1) = "2"
        LocalRegion(79, 2) = "Brabant"

        LocalRegion(80, 0) = "17"
        LocalRegion(80, 1) = "3"
        LocalRegion(80, 2) = "Hainault"

        LocalRegion(81, 0) = "17"
        LocalRegion(81, 1) = "4"
        LocalRegion(81, 2) = "Liege"

        LocalRegion(82, 0) = "17"
        LocalRegion(82, 1) = "5"
        LocalRegion(82, 2) = "Limburg"

        LocalRegion(83, 0) = "17"
        LocalRegion(83, 1) = "6"
        LocalRegion(83, 2) = "Namur"

        LocalRegion(84, 0) = "17"
        LocalRegion(84, 1) = "7"
        LocalRegion(84, 2) = "Oost Vlaanderen"

        LocalRegion(85, 0) = "17"
        LocalRegion(85, 1) = "8"
        LocalRegion(85, 2) = "West Vlaanderen"

        ' Rows 86 to 91 use country code "18", which Countries maps to Belize.
        LocalRegion(86, 0) = "18"
        LocalRegion(86, 1) = "3"
        ' Belize's first row carries region code "3". In the region box, SelectedIndex 1 gives
        ' SelectedValue "3", not "1".
        LocalRegion(86, 2) = "Belize"

        LocalRegion(87, 0) = "18"
        LocalRegion(87, 1) = "4"
        LocalRegion(87, 2) = "Cayo"

        LocalRegion(88, 0) = "18"
        LocalRegion(88, 1) = "1"
        LocalRegion(88, 2) = "Corozal"

        LocalRegion(89, 0) = "18"
        LocalRegion(89, 1) = "2"
        LocalRegion(89, 2) = "Orange Walk"

        LocalRegion(90, 0) = "18"
        LocalRegion(90, 1) = "5"
        LocalRegion(90, 2) = "Stann Creek"

        LocalRegion(91, 0) = "18"
        LocalRegion(91, 1) = "6"
        LocalRegion(91, 2) = "Toledo"

        ' Rows 92 to 97 use country code "19", which Countries maps to Benin.
        LocalRegion(92, 0) = "19"
        LocalRegion(92, 1) = "1"
        ' Benin uses region codes 1 to 6, stored in the row order 1, 5, 2, 4, 6, 3.
        LocalRegion(92, 2) = "Atakora"

        LocalRegion(93, 0) = "19"
        LocalRegion(93, 1) = "5"
        LocalRegion(93, 2) = "Atlantique"

        LocalRegion(94, 0) = "19"
        LocalRegion(94, 1) = "2"
        LocalRegion(94, 2) = "Borgou"

        LocalRegion(95, 0) = "19"
        LocalRegion(95, 1) = "4"
        LocalRegion(95, 2) = "Mono"

        LocalRegion(96, 0) = "19"
        LocalRegion(96, 1) = "6"
        LocalRegion(96, 2) = "Oueme"

        LocalRegion(97, 0) = "19"
        LocalRegion(97, 1) = "3"
        LocalRegion(97, 2) = "Zou"

        ' Rows 98 to 106 use country code "21", which Countries maps to Bolivia.
        LocalRegion(98, 0) = "21"
        LocalRegion(98, 1) = "2"
        ' The Bolivia block holds region codes 1 to 9, each once. GetRegionName("21", "1") matches
        ' at row 103, Pando.
        LocalRegion(98, 2) = "Beni"

        LocalRegion(99, 0) = "21"
        LocalRegion(99, 1) = "8"
        LocalRegion(99, 2) = "Chuquisaca"

        LocalRegion(100, 0) = "21"
        LocalRegion(100, 1) = "4"
        LocalRegion(100, 2) = "Cochabamba"

        LocalRegion(101, 0) = "21"
        LocalRegion(101, 1) = "3"
        LocalRegion(101, 2) = "La Paz"

        LocalRegion(102, 0) = "21"
        LocalRegion(102, 1) = "6"
        LocalRegion(102, 2) = "Oruro"

        LocalRegion(103, 0) = "21"
        LocalRegion(103, 1) = "1"
        LocalRegion(103, 2) = "Pando"

        LocalRegion(104, 0) = "21"
        LocalRegion(104, 1) = "7"
        LocalRegion(104, 2) = "Potosi'"

        LocalRegion(105, 0) = "21"
        LocalRegion(105, 1) = "5"
        LocalRegion(105, 2) = "Santa Cruz"

        LocalRegion(106, 0) = "21"
        LocalRegion(106, 1) = "9"
        LocalRegion(106, 2) = "Tarija"

        ' Rows 107 to 116 use country code "23", which Countries maps to Botswana.
        LocalRegion(107, 0) = "23"
        LocalRegion(107, 1) = "4"
        ' Botswana's ten rows carry region codes 1 to 10. Code "10" sits at row 111, Kgatleng.
        LocalRegion(107, 2) = "Central"

        LocalRegion(108, 0) = "23"
        LocalRegion(108, 1) = "1"
        LocalRegion(108, 2) = "Chobe"

        LocalRegion(109, 0) = "23"
        LocalRegion(109, 1) = "3"
        LocalRegion(109, 2) = "Ghanzi"

        LocalRegion(110, 0) = "23"
        LocalRegion(110, 1) = "7"
        LocalRegion(110, 2) = "Kgalagadi"

        LocalRegion(111, 0) = "23"
        LocalRegion(111, 1) = "10"
        LocalRegion(111, 2) = "Kgatleng"

        LocalRegion(112, 0) = "23"
        LocalRegion(112, 1) = "6"
        LocalRegion(112, 2) = "Kweneng"

        LocalRegion(113, 0) = "23"
        LocalRegion(113, 1) = "2"
        LocalRegion(113, 2) = "Ngamiland"

        LocalRegion(114, 0) = "23"
        LocalRegion(114, 1) = "5"
        LocalRegion(114, 2) = "North-Eastern"

        LocalRegion(115, 0) = "23"
        LocalRegion(115, 1) = "9"
        LocalRegion(115, 2) = "South-Eastern"

        LocalRegion(116, 0) = "23"
        LocalRegion(116, 1) = "8"
        LocalRegion(116, 2) = "Southern"

        ' Rows 117 to 140 use country code "24", which Countries maps to Brazil.
        LocalRegion(117, 0) = "24"
        ' The 24 Brazil rows use each region code from 1 to 24 exactly once. This first row
        ' carries "15".
        LocalRegion(117, 1) = "15"
        LocalRegion(117, 2) = "Alagoas"

        LocalRegion(118, 0) = "24"
        LocalRegion(118, 1) = "2"
        LocalRegion(118, 2) = "Amapa'"

        LocalRegion(119, 0) = "24"
        LocalRegion(119, 1) = "3"
        LocalRegion(119, 2) = "Amazonas"

        LocalRegion(120, 0) = "24"
        LocalRegion(120, 1) = "9"
        LocalRegion(120, 2) = "Bahia"

        LocalRegion(121, 0) = "24"
        LocalRegion(121, 1) = "6"
        ' Names are shown and returned exactly as stored, upper case and accents included. Lookups
        ' compare only the code columns, so a name's spelling or case has no effect on matching.
        LocalRegion(121, 2) = "CEARÁ"

        LocalRegion(122, 0) = "24"
        LocalRegion(122, 1) = "18"
        LocalRegion(122, 2) = "Espirito Santo"

        LocalRegion(123, 0) = "24"
        LocalRegion(123, 1) = "11"
        LocalRegion(123, 2) = "Goias"

        LocalRegion(124, 0) = "24"
        LocalRegion(124, 1) = "5"
        LocalRegion(124, 2) = "MARANHÃO"

        LocalRegion(125, 0) = "24"
        LocalRegion(125, 1) = "10"
        LocalRegion(125, 2) = "Mato Grosso"

        LocalRegion(126, 0) = "24"
        LocalRegion(126, 1) = "17"
        LocalRegion(126, 2) = "Minas Gerais"

        LocalRegion(127, 0) = "24"
        LocalRegion(127, 1) = "20"
        LocalRegion(127, 2) = "Moto Grosso Do Sul"

        LocalRegion(128, 0) = "24"
        LocalRegion(128, 1) = "4"
        LocalRegion(128, 2) = "PARÁ"

        LocalRegion(129, 0) = "24"
        LocalRegion(129, 1) = "13"
        LocalRegion(129, 2) = "Paraiba"

        LocalRegion(130, 0) = "24"
        LocalRegion(130, 1) = "22"
        LocalRegion(130, 2) = "Parana"

        LocalRegion(131, 0) = "24"
        LocalRegion(131, 1) = "14"
        LocalRegion(131, 2) = "Pernambuco"

        LocalRegion(132, 0) = "24"
        LocalRegion(132, 1) = "21"
        LocalRegion(132, 2) = "Rio De Janeiro"

        LocalRegion(133, 0) = "24"
        LocalRegion(133, 1) = "12"
        LocalRegion(133, 2) = "Rio Grand Do Norte"

        LocalRegion(134, 0) = "24"
        LocalRegion(134, 1) = "24"
        LocalRegion(134, 2) = "Rio Grande Do Sul"

        LocalRegion(135, 0) = "24"
        LocalRegion(135, 1) = "7"
        LocalRegion(135, 2) = "Rondonia"

        LocalRegion(136, 0) = "24"
        LocalRegion(136, 1) = "1"
        LocalRegion(136, 2) = "Roraima"

        LocalRegion(137, 0) = "24"
        LocalRegion(137, 1) = "23"
        LocalRegion(137, 2) = "Santa Cararina"

        LocalRegion(138, 0) = "24"
        LocalRegion(138, 1) = "19"
        LocalRegion(138, 2) = "Sao Paulo"

        LocalRegion(139, 0) = "24"
        LocalRegion(139, 1) = "16"
        LocalRegion(139, 2) = "Sergipe"

        LocalRegion(140, 0) = "24"
        LocalRegion(140, 1) = "8"
        LocalRegion(140, 2) = "Tocantins"

        ' Rows 141 to 152 use country code "32", which Countries maps to Canada.
        LocalRegion(141, 0) = "32"
        ' Canada's rows run from region code 1 to 12 in order, so the drop-down order and the code
        ' order coincide.
        LocalRegion(141, 1) = "1"
        LocalRegion(141, 2) = "Alberta"

        LocalRegion(142, 0) = "32"
        LocalRegion(142, 1) = "2"
        LocalRegion(142, 2) = "British Columbia"

        LocalRegion(143, 0) = "32"
        LocalRegion(143, 1) = "3"
        LocalRegion(143, 2) = "Manitoba"

        LocalRegion(144, 0) = "32"
        LocalRegion(144, 1) = "4"
        LocalRegion(144, 2) = "New Brunswick"

        LocalRegion(145, 0) = "32"
        LocalRegion(145, 1) = "5"
        LocalRegion(145, 2) = "Newfoundland"

        LocalRegion(146, 0) = "32"
        LocalRegion(146, 1) = "6"
        LocalRegion(146, 2) = "Northwest Territories"

        LocalRegion(147, 0) = "32"
        LocalRegion(147, 1) = "7"
        LocalRegion(147, 2) = "Nova Scotia"

        LocalRegion(148, 0) = "32"
        LocalRegion(148, 1) = "8"
        LocalRegion(148, 2) = "Ontario"

        LocalRegion(149, 0) = "32"
        LocalRegion(149, 1) = "9"
        LocalRegion(149, 2) = "Prince Edward Island"

        LocalRegion(150, 0) = "32"
        LocalRegion(150, 1) = "10"
        LocalRegion(150, 2) = "Quebec"

        LocalRegion(151, 0) = "32"
        LocalRegion(151, 1) = "11"
        LocalRegion(151, 2) = "Saskatchewan"

        LocalRegion(152, 0) = "32"
        LocalRegion(152, 1) = "12"
        LocalRegion(152, 2) = "Yukon"


        ' Rows 153 to 184 use country code "37", which Countries maps to China.
        LocalRegion(153, 0) = "37"
        ' The 32 China rows carry each region code from 1 to 32 once, so a lookup under "37" for
        ' "33" or above finds nothing and returns "".
        LocalRegion(153, 1) = "15"
        LocalRegion(153, 2) = "Anhui"

        LocalRegion(154, 0) = "37"
        LocalRegion(154, 1) = "31"
        LocalRegion(154, 2) = "Beijing"

        LocalRegion(155, 0) = "37"
        LocalRegion(155, 1) = "20"
        LocalRegion(155, 2) = "Chongqing"

        LocalRegion(156, 0) = "37"
        LocalRegion(156, 1) = "24"
        LocalRegion(156, 2) = "Fujian"

        LocalRegion(157, 0) = "37"
        LocalRegion(157, 1) = "9"
        LocalRegion(157, 2) = "Gansu"

        LocalRegion(158, 0) = "37"
        LocalRegion(158, 1) = "28"
        LocalRegion(158, 2) = "Guangdong"

        LocalRegion(159, 0) = "37"
        LocalRegion(159, 1) = "27"
        LocalRegion(159, 2) = "Guangxi"

        LocalRegion(160, 0) = "37"
        LocalRegion(160, 1) = "25"
        LocalRegion(160, 2) = "Guizhou"

        LocalRegion(161, 0) = "37"
        LocalRegion(161, 1) = "29"
        LocalRegion(161, 2) = "Hainan"

        LocalRegion(162, 0) = "37"
        LocalRegion(162, 1) = "5"
        LocalRegion(162, 2) = "Hebei"

        LocalRegion(163, 0) = "37"
        LocalRegion(163, 1) = "1"
        LocalRegion(163, 2) = "Heilongjiang"

        LocalRegion(164, 0) = "37"
        LocalRegion(164, 1) = "13"
        LocalRegion(164, 2) = "Henan"

        LocalRegion(165, 0) = "37"
        LocalRegion(165, 1) = "32"
        ' GetRegionName("37", "32") returns Hong Kong from this row. Region "32" under any other
        ' country code does not reach it.
        LocalRegion(165, 2) = "Hong Kong"

        LocalRegion(166, 0) = "37"
        LocalRegion(166, 1) = "16"
        LocalRegion(166, 2) = "Hubei"

        LocalRegion(167, 0) = "37"
        LocalRegion(167, 1) = "23"
        LocalRegion(167, 2) = "Hunan"

        LocalRegion(168, 0) = "37"
        LocalRegion(168, 1) = "12"
        LocalRegion(168, 2) = "Jiangsu"

        LocalRegion(169, 0) = "37"
        LocalRegion(169, 1) = "22"
        LocalRegion(169, 2) = "Jiangxi"

        LocalRegion(170, 0) = "37"
        LocalRegion(170, 1) = "2"
        LocalRegion(170, 2) = "Jilin"

        LocalRegion(171, 0) = "37"
        LocalRegion(171, 1) = "3"
        LocalRegion(171, 2) = "Liaoning"

        LocalRegion(172, 0) = "37"
        LocalRegion(172, 1) = "4"
        LocalRegion(172, 2) = "Nei Mongol"

        LocalRegion(173, 0) = "37"
        LocalRegion(173, 1) = "8"
        LocalRegion(173, 2) = "Ningxia"

        LocalRegion(174, 0) = "37"
        LocalRegion(174, 1) = "11"
        LocalRegion(174, 2) = "Qinghai"

        LocalRegion(175, 0) = "37"
        LocalRegion(175, 1) = "14"
        LocalRegion(175, 2) = "Shaanxi"

        LocalRegion(176, 0) = "37"
        LocalRegion(176, 1) = "6"
        LocalRegion(176, 2) = "Shandong"

        LocalRegion(177, 0) = "37"
        LocalRegion(177, 1) = "17"
        LocalRegion(177, 2) = "Shanghai"

        LocalRegion(178, 0) = "37"
        LocalRegion(178, 1) = "7"
        LocalRegion(178, 2) = "Shanxi"

        LocalRegion(179, 0) = "37"
        LocalRegion(179, 1) = "19"
        LocalRegion(179, 2) = "Sichuan"

        LocalRegion(180, 0) = "37"
        LocalRegion(180, 1) = "30"
        LocalRegion(180, 2) = "Tainjin"

        LocalRegion(181, 0) = "37"
        LocalRegion(181, 1) = "10"
        LocalRegion(181, 2) = "Xinjiang"

        LocalRegion(182, 0) = "37"
        LocalRegion(182, 1) = "18"
        LocalRegion(182, 2) = "Xizang"

        LocalRegion(183, 0) = "37"
        LocalRegion(183, 1) = "26"
        LocalRegion(183, 2) = "Yunnan"

        LocalRegion(184, 0) = "37"
        LocalRegion(184, 1) = "21"
        LocalRegion(184, 2) = "Zhejiang"

        ' Rows 185 to 207 use country code "61", which Countries maps to France.
        LocalRegion(185, 0) = "61"
        ' The France block has 23 rows carrying region codes 1 to 23. Its first drop-down entry
        ' after -- All -- is this row, value "8".
        LocalRegion(185, 1) = "8"
        LocalRegion(185, 2) = "Alsace"

        LocalRegion(186, 0) = "61"
        LocalRegion(186, 1) = "18"
        LocalRegion(186, 2) = "Aquitaine"

        LocalRegion(187, 0) = "61"
        LocalRegion(187, 1) = "17"
        LocalRegion(187, 2) = "Auvergne"

        LocalRegion(188, 0) = "61"
        LocalRegion(188, 1) = "4"
        LocalRegion(188, 2) = "Basse-Normandie"

        LocalRegion(189, 0) = "61"
        LocalRegion(189, 1) = "12"
        LocalRegion(189, 2) = "Bourgogne"

        LocalRegion(190, 0) = "61"
        LocalRegion(190, 1) = "9"
        LocalRegion(190, 2) = "Bretagne"

        LocalRegion(191, 0) = "61"
        LocalRegion(191, 1) = "11"
        LocalRegion(191, 2) = "Centre"

        LocalRegion(192, 0) = "61"
        LocalRegion(192, 1) = "7"
        LocalRegion(192, 2) = "Champagne-Ardenne"

        LocalRegion(193, 0) = "61"
        LocalRegion(193, 1) = "23"
        LocalRegion(193, 2) = "Corse"

        LocalRegion(194, 0) = "61"
        LocalRegion(194, 1) = "13"
        LocalRegion(194, 2) = "Franche-Comte"

        LocalRegion(195, 0) = "61"
        LocalRegion(195, 1) = "3"
        LocalRegion(195, 2) = "Haute-Normandie"

        LocalRegion(196, 0) = "61"
        LocalRegion(196, 1) = "5"
        LocalRegion(196, 2) = "Ile-De-France"

        LocalRegion(197, 0) = "61"
        LocalRegion(197, 1) = "22"
        LocalRegion(197, 2) = "Ile-De-France"

        LocalRegion(198, 0) = "61"
        LocalRegion(198, 1) = "20"
        LocalRegion(198, 2) = "Languedoc-Roussillon"

        LocalRegion(199, 0) = "61"
        LocalRegion(199, 1) = "15"
        LocalRegion(199, 2) = "Limousin"

        LocalRegion(200, 0) = "61"
        LocalRegion(200, 1) = "6"
        LocalRegion(200, 2) = "Lorraine"

        LocalRegion(201, 0) = "61"
        LocalRegion(201, 1) = "19"
        LocalRegion(201, 2) = "Midi-Pyrenees"

        LocalRegion(202, 0) = "61"
        LocalRegion(202, 1) = "1"
        LocalRegion(202, 2) = "Nord-pas-De-Calais"

        LocalRegion(203, 0) = "61"
        LocalRegion(203, 1) = "10"
        LocalRegion(203, 2) = "Pays De La Loire"

        LocalRegion(204, 0) = "61"
        LocalRegion(204, 1) = "2"
        LocalRegion(204, 2) = "Picardie"

        LocalRegion(205, 0) = "61"
        LocalRegion(205, 1) = "14"
        LocalRegion(205, 2) = "Poitou-Charentes"

        LocalRegion(206, 0) = "61"
        LocalRegion(206, 1) = "21"
        LocalRegion(206, 2) = "Provence-Alpes-Cote D'Azur"

        LocalRegion(207, 0) = "61"
        LocalRegion(207, 1) = "16"
        LocalRegion(207, 2) = "Rhone-Alpes"

        ' Rows 208 to 212 use country code "63", which Countries maps to Gambia.
        LocalRegion(208, 0) = "63"
        ' The Gambia rows use region codes 1 to 5, stored in the row order 3, 4, 1, 5, 2.
        LocalRegion(208, 1) = "3"
        LocalRegion(208, 2) = "Lower River"

        LocalRegion(209, 0) = "63"
        LocalRegion(209, 1) = "4"
        LocalRegion(209, 2) = "MacCarthy Island"

        LocalRegion(210, 0) = "63"
        LocalRegion(210, 1) = "1"
        LocalRegion(210, 2) = "North Bank"

        LocalRegion(211, 0) = "63"
        LocalRegion(211, 1) = "5"
        LocalRegion(211, 2) = "Upper River"

        LocalRegion(212, 0) = "63"
        LocalRegion(212, 1) = "2"
        LocalRegion(212, 2) = "Western Bank"

        ' Rows 213 to 228 use country code "65", which Countries maps to Germany.
        LocalRegion(213, 0) = "65"
        LocalRegion(213, 1) = "16"
        ' Names may contain non-ASCII letters. The region lookups compare only the code columns,
        ' so these characters never take part in matching.
        LocalRegion(213, 2) = "Baden-Württemberg"

        LocalRegion(214, 0) = "65"
        LocalRegion(214, 1) = "15"
        LocalRegion(214, 2) = "Bayern"

        LocalRegion(215, 0) = "65"
        LocalRegion(215, 1) = "8"
        LocalRegion(215, 2) = "Berlin"

        LocalRegion(216, 0) = "65"
        LocalRegion(216, 1) = "5"
        LocalRegion(216, 2) = "Brandenburg"

        LocalRegion(217, 0) = "65"
        LocalRegion(217, 1) = "4"
        LocalRegion(217, 2) = "Bremen"

        LocalRegion(218, 0) = "65"
        LocalRegion(218, 1) = "2"
        LocalRegion(218, 2) = "Hamburg"

        LocalRegion(219, 0) = "65"
        LocalRegion(219, 1) = "11"
        LocalRegion(219, 2) = "Hessen"

        LocalRegion(220, 0) = "65"
        LocalRegion(220, 1) = "3"
        LocalRegion(220, 2) = "Mecklenburg-Varpommern"

        LocalRegion(221, 0) = "65"
        LocalRegion(221, 1) = "6"
        LocalRegion(221, 2) = "Niedersachsen"

        LocalRegion(222, 0) = "65"
        LocalRegion(222, 1) = "10"
        LocalRegion(222, 2) = "Nordrhein-Westfalen"

        LocalRegion(223, 0) = "65"
        LocalRegion(223, 1) = "13"
        LocalRegion(223, 2) = "Rheinland-Pfalz"

        LocalRegion(224, 0) = "65"
        LocalRegion(224, 1) = "14"
        LocalRegion(224, 2) = "Saarland"

        LocalRegion(225, 0) = "65"
        LocalRegion(225, 1) = "7"
        LocalRegion(225, 2) = "Sachsen"

        LocalRegion(226, 0) = "65"
        LocalRegion(226, 1) = "9"
        LocalRegion(226, 2) = "Sachsen-Anhalt"

        LocalRegion(227, 0) = "65"
        LocalRegion(227, 1) = "1"
        LocalRegion(227, 2) = "Schleswig-Holstein"

        LocalRegion(228, 0) = "65"
        LocalRegion(228, 1) = "12"
        LocalRegion(228, 2) = "Thuringen"


        ' Rows 229 to 263 use country code "77", which Countries maps to India.
        LocalRegion(229, 0) = "77"
        ' The India block lists odd region codes 1 to 35 in rows 229 to 246, then even codes 2 to
        ' 34 in rows 247 to 263. The drop-down follows that order: Andaman & Nicobar has value
        ' "1", then Andhra Pradesh has "3".
        LocalRegion(229, 1) = "1"
        LocalRegion(229, 2) = "Andaman & Nicobar"

        LocalRegion(230, 0) = "77"
        LocalRegion(230, 1) = "3"
        LocalRegion(230, 2) = "Andhra Pradesh"

        LocalRegion(231, 0) = "77"
        LocalRegion(231, 1) = "5"
        LocalRegion(231, 2) = "Arunachal Pradesh"

        LocalRegion(232, 0) = "77"
        LocalRegion(232, 1) = "7"
        LocalRegion(232, 2) = "Assam"

        LocalRegion(233, 0) = "77"
        LocalRegion(233, 1) = "9"
        LocalRegion(233, 2) = "Bihar"

        LocalRegion(234, 0) = "77"
        LocalRegion(234, 1) = "11"
        LocalRegion(234, 2) = "Chandigarh"

        LocalRegion(235, 0) = "77"
        LocalRegion(235, 1) = "13"
        LocalRegion(235, 2) = "Chhattisgarh"

        LocalRegion(236, 0) = "77"
        LocalRegion(236, 1) = "15"
        LocalRegion(236, 2) = "Dadra & Nagar Haveli"

        LocalRegion(237, 0) = "77"
        LocalRegion(237, 1) = "17"
        LocalRegion(237, 2) = "Daman & Diu"

        LocalRegion(238, 0) = "77"
        LocalRegion(238, 1) = "19"
        LocalRegion(238, 2) = "Delhi"

        LocalRegion(239, 0) = "77"
        LocalRegion(239, 1) = "21"
        LocalRegion(239, 2) = "Goa"

        LocalRegion(240, 0) = "77"
        LocalRegion(240, 1) = "23"
        LocalRegion(240, 2) = "Gujarat"

        LocalRegion(241, 0) = "77"
        LocalRegion(241, 1) = "25"
        LocalRegion(241, 2) = "Haryana"

        LocalRegion(242, 0) = "77"
        LocalRegion(242, 1) = "27"
        LocalRegion(242, 2) = "Himachal Pradesh"

        LocalRegion(243, 0) = "77"
        LocalRegion(243, 1) = "29"
        LocalRegion(243, 2) = "Jammu & Kashmir"

        LocalRegion(244, 0) = "77"
        LocalRegion(244, 1) = "31"
        LocalRegion(244, 2) = "Jharkhand"

        LocalRegion(245, 0) = "77"
        LocalRegion(245, 1) = "33"
        LocalRegion(245, 2) = "Karnataka"

        LocalRegion(246, 0) = "77"
        LocalRegion(246, 1) = "35"
        LocalRegion(246, 2) = "Kerala"

        LocalRegion(247, 0) = "77"
        LocalRegion(247, 1) = "2"
        LocalRegion(247, 2) = "Lakshadweep"

        LocalRegion(248, 0) = "77"
        LocalRegion(248, 1) = "4"
        LocalRegion(248, 2) = "Madhya Pradesh"

        LocalRegion(249, 0) = "77"
        LocalRegion(249, 1) = "6"
        LocalRegion(249, 2) = "Maharashtra"

        LocalRegion(250, 0) = "77"
        LocalRegion(250, 1) = "8"
        LocalRegion(250, 2) = "Manipur"

        LocalRegion(251, 0) = "77"
        LocalRegion(251, 1) = "10"
        LocalRegion(251, 2) = "Meghalaya"

        LocalRegion(252, 0) = "77"
        LocalRegion(252, 1) = "12"
        LocalRegion(252, 2) = "Mizoram"

        LocalRegion(253, 0) = "77"
        LocalRegion(253, 1) = "14"
        LocalRegion(253, 2) = "Nagaland"

        LocalRegion(254, 0) = "77"
        LocalRegion(254, 1) = "16"
        LocalRegion(254, 2) = "Orissa"

        LocalRegion(255, 0) = "77"
        LocalRegion(255, 1) = "18"
        LocalRegion(255, 2) = "Pondicherry"

        LocalRegion(256, 0) = "77"
        LocalRegion(256, 1) = "20"
        LocalRegion(256, 2) = "Punjab"

        LocalRegion(257, 0) = "77"
        LocalRegion(257, 1) = "22"
        LocalRegion(257, 2) = "Rajasthan"

        LocalRegion(258, 0) = "77"
        LocalRegion(258, 1) = "24"
        LocalRegion(258, 2) = "Sikkim"

        LocalRegion(259, 0) = "77"
        LocalRegion(259, 1) = "26"
        LocalRegion(259, 2) = "Tamil Nadu"

        LocalRegion(260, 0) = "77"
        LocalRegion(260, 1) = "28"
        LocalRegion(260, 2) = "Tripura"

        LocalRegion(261, 0) = "77"
        LocalRegion(261, 1) = "30"
        LocalRegion(261, 2) = "Uttar Predesh"

        LocalRegion(262, 0) = "77"
        LocalRegion(262, 1) = "32"
        LocalRegion(262, 2) = "Uttaranchal"

        LocalRegion(263, 0) = "77"
        LocalRegion(263, 1) = "34"
        LocalRegion(263, 2) = "West bengal"


        ' Rows 264 to 268 use country code "78", which Countries maps to Indonesia.
        LocalRegion(264, 0) = "78"
        ' The Indonesia rows run from region code 1 to 5 in order, so the five regions follow --
        ' All -- in code order.
        LocalRegion(264, 1) = "1"
        LocalRegion(264, 2) = "Bali"

        LocalRegion(265, 0) = "78"
        LocalRegion(265, 1) = "2"
        LocalRegion(265, 2) = "Batam"

        LocalRegion(266, 0) = "78"
        LocalRegion(266, 1) = "3"
        LocalRegion(266, 2) = "Java"

        LocalRegion(267, 0) = "78"
        LocalRegion(267, 1) = "4"
        LocalRegion(267, 2) = "Sumatra"

        LocalRegion(268, 0) = "78"
        LocalRegion(268, 1) = "5"
        LocalRegion(268, 2) = "West Java"

        ' Rows 269 to 294 use country code "81", which Countries maps to Ireland.
        LocalRegion(269, 0) = "81"
        ' The Ireland block runs region codes 1 to 26 in order, except that rows 289 and 290 hold
        ' 22 and then 21.
        LocalRegion(269, 1) = "1"
        LocalRegion(269, 2) = "Antrim"

        LocalRegion(270, 0) = "81"
        LocalRegion(270, 1) = "2"
        LocalRegion(270, 2) = "Armagh"

        LocalRegion(271, 0) = "81"
        LocalRegion(271, 1) = "3"
        LocalRegion(271, 2) = "Cavan"

        LocalRegion(272, 0) = "81"
        LocalRegion(272, 1) = "4"
        LocalRegion(272, 2) = "Clare"

        LocalRegion(273, 0) = "81"
        LocalRegion(273, 1) = "5"
        LocalRegion(273, 2) = "Dublin"

        LocalRegion(274, 0) = "81"
        LocalRegion(274, 1) = "6"
        LocalRegion(274, 2) = "Dublin Town"

        LocalRegion(275, 0) = "81"
        LocalRegion(275, 1) = "7"
        LocalRegion(275, 2) = "Fermanagh"

        LocalRegion(276, 0) = "81"
        LocalRegion(276, 1) = "8"
        LocalRegion(276, 2) = "Kildare"

        LocalRegion(277, 0) = "81"
        LocalRegion(277, 1) = "9"
        LocalRegion(277, 2) = "Kilkenny"

        LocalRegion(278, 0) = "81"
        LocalRegion(278, 1) = "10"
        LocalRegion(278, 2) = "King's Co."

        LocalRegion(279, 0) = "81"
        LocalRegion(279, 1) = "11"
        LocalRegion(279, 2) = "Leitrim"

        LocalRegion(280, 0) = "81"
        LocalRegion(280, 1) = "12"
        LocalRegion(280, 2) = "Limerick"

        LocalRegion(281, 0) = "81"
        LocalRegion(281, 1) = "13"
        LocalRegion(281, 2) = "Lodonderry"

        LocalRegion(282, 0) = "81"
        LocalRegion(282, 1) = "14"
        LocalRegion(282, 2) = "Longford"

        LocalRegion(283, 0) = "81"
        LocalRegion(283, 1) = "15"
        LocalRegion(283, 2) = "Louth"

        LocalRegion(284, 0) = "81"
        LocalRegion(284, 1) = "16"
        LocalRegion(284, 2) = "Meath"

        LocalRegion(285, 0) = "81"
        LocalRegion(285, 1) = "17"
        LocalRegion(285, 2) = "Monaghan"

        LocalRegion(286, 0) = "81"
        LocalRegion(286, 1) = "18"
        LocalRegion(286, 2) = "Queen's Co."

        LocalRegion(287, 0) = "81"
        LocalRegion(287, 1) = "19"
        LocalRegion(287, 2) = "Roscommon"

        LocalRegion(288, 0) = "81"
        LocalRegion(288, 1) = "20"
        LocalRegion(288, 2) = "Sligo"

        LocalRegion(289, 0) = "81"
        ' Here code "22" comes before "21". GetRegionName matches by code, so the order does not
        ' change its result; only the drop-down shows Tipperary above Tyrone.
        LocalRegion(289, 1) = "22"
        LocalRegion(289, 2) = "Tipperary"

        LocalRegion(290, 0) = "81"
        LocalRegion(290, 1) = "21"
        LocalRegion(290, 2) = "Tyrone"

        LocalRegion(291, 0) = "81"
        LocalRegion(291, 1) = "23"
        LocalRegion(291, 2) = "Waterford"

        LocalRegion(292, 0) = "81"
        LocalRegion(292, 1) = "24"
        LocalRegion(292, 2) = "Westmeath"

        LocalRegion(293, 0) = "81"
        LocalRegion(293, 1) = "25"
        LocalRegion(293, 2) = "Wexford"

        LocalRegion(294, 0) = "81"
        LocalRegion(294, 1) = "26"
        LocalRegion(294, 2) = "Wicklow"


        ' Rows 295 to 302 use country code "85", which Countries maps to Japan.
        LocalRegion(295, 0) = "85"
        ' Japan's eight rows carry region codes 1 to 8, stored as 3, 6, 1, 8, 4, 7, 2, 5.
        LocalRegion(295, 1) = "3"
        LocalRegion(295, 2) = "Hokkaido island"

        LocalRegion(296, 0) = "85"
        LocalRegion(296, 1) = "6"
        LocalRegion(296, 2) = "Kyushu island"

        LocalRegion(297, 0) = "85"
        LocalRegion(297, 1) = "1"
        LocalRegion(297, 2) = "Nagoya area"

        LocalRegion(298, 0) = "85"
        LocalRegion(298, 1) = "8"
        LocalRegion(298, 2) = "North Honshu island"

        LocalRegion(299, 0) = "85"
        LocalRegion(299, 1) = "4"
        LocalRegion(299, 2) = "Osaka area"

        LocalRegion(300, 0) = "85"
        LocalRegion(300, 1) = "7"
        LocalRegion(300, 2) = "Shikoku island"

        LocalRegion(301, 0) = "85"
        LocalRegion(301, 1) = "2"
        LocalRegion(301, 2) = "South Honshu Island"

        LocalRegion(302, 0) = "85"
        LocalRegion(302, 1) = "5"
        LocalRegion(302, 2) = "Tokyo area"


        ' Rows 303 to 314 use country code "123", which Countries maps to Netherlands.
        LocalRegion(303, 0) = "123"
        ' The Netherlands rows use region codes 1 to 12, each once. GetRegionName("123", "12")
        ' matches at row 308, Limburg.
        LocalRegion(303, 1) = "9"
        LocalRegion(303, 2) = "Drenthe"

        LocalRegion(304, 0) = "123"
        LocalRegion(304, 1) = "3"
        LocalRegion(304, 2) = "Flevoland"

        LocalRegion(305, 0) = "123"
        LocalRegion(305, 1) = "5"
        LocalRegion(305, 2) = "Friesland"

        LocalRegion(306, 0) = "123"
        LocalRegion(306, 1) = "6"
        LocalRegion(306, 2) = "Gelderland"

        LocalRegion(307, 0) = "123"
        LocalRegion(307, 1) = "1"
        LocalRegion(307, 2) = "Groningen"

        LocalRegion(308, 0) = "123"
        LocalRegion(308, 1) = "12"
        LocalRegion(308, 2) = "Limburg"

        LocalRegion(309, 0) = "123"
        LocalRegion(309, 1) = "8"
        LocalRegion(309, 2) = "Noord-Brabant"

        LocalRegion(310, 0) = "123"
        LocalRegion(310, 1) = "7"
        LocalRegion(310, 2) = "Noord-Holland"

        LocalRegion(311, 0) = "123"
        LocalRegion(311, 1) = "2"
        LocalRegion(311, 2) = "Overijssel"

        LocalRegion(312, 0) = "123"
        LocalRegion(312, 1) = "10"
        LocalRegion(312, 2) = "Utrecht"

        LocalRegion(313, 0) = "123"
        LocalRegion(313, 1) = "4"
        LocalRegion(313, 2) = "Zeeland"

        LocalRegion(314, 0) = "123"
        LocalRegion(314, 1) = "11"
        LocalRegion(314, 2) = "Zuid-Holland"


        ' Rows 315 and 316 use country code "124", which Countries maps to New Zealand.
        LocalRegion(315, 0) = "124"
        LocalRegion(315, 1) = "1"
        LocalRegion(315, 2) = "North Island"

        LocalRegion(316, 0) = "124"
        LocalRegion(316, 1) = "2"
        LocalRegion(316, 2) = "South Island"


        ' Rows 317 to 320 use country code "128", which Countries maps to Norway.
        LocalRegion(317, 0) = "128"
        ' The Norway rows carry codes 1, 2, 4 and 3, so in the drop-down Southern, code "4",
        ' appears before Western, code "3".
        LocalRegion(317, 1) = "1"
        LocalRegion(317, 2) = "Eastern"

        LocalRegion(318, 0) = "128"
        LocalRegion(318, 1) = "2"
        LocalRegion(318, 2) = "Northern"

        LocalRegion(319, 0) = "128"
        LocalRegion(319, 1) = "4"
        LocalRegion(319, 2) = "Southern"

        LocalRegion(320, 0) = "128"
        LocalRegion(320, 1) = "3"
        LocalRegion(320, 2) = "Western"

        ' Rows 321 to 343 use country code "150", which Countries maps to Scotland.
        LocalRegion(321, 0) = "150"
        ' The Scotland block runs region codes 1 to 23 in row order, so row 320 + code holds each
        ' one. For example, code "12" is row 332, Glasgow.
        LocalRegion(321, 1) = "1"
        LocalRegion(321, 2) = "Aberdeenshire"

        LocalRegion(322, 0) = "150"
        LocalRegion(322, 1) = "2"
        LocalRegion(322, 2) = "Angus"

        LocalRegion(323, 0) = "150"
        LocalRegion(323, 1) = "3"
        LocalRegion(323, 2) = "Argyll & Bute"

        LocalRegion(324, 0) = "150"
        LocalRegion(324, 1) = "4"
        LocalRegion(324, 2) = "Ayrshire"

        LocalRegion(325, 0) = "150"
        LocalRegion(325, 1) = "5"
        LocalRegion(325, 2) = "Borders"

        LocalRegion(326, 0) = "150"
        LocalRegion(326, 1) = "6"
        LocalRegion(326, 2) = "Caithness & Sutherland"

        LocalRegion(327, 0) = "150"
        LocalRegion(327, 1) = "7"
        LocalRegion(327, 2) = "Clackmannshire"

        LocalRegion(328, 0) = "150"
        LocalRegion(328, 1) = "8"
        LocalRegion(328, 2) = "Dumbartonshire"

        LocalRegion(329, 0) = "150"
        LocalRegion(329, 1) = "9"
        LocalRegion(329, 2) = "Dumfries & Galloway"

        LocalRegion(330, 0) = "150"
        LocalRegion(330, 1) = "10"
        LocalRegion(330, 2) = "East Lothian"

        LocalRegion(331, 0) = "150"
        LocalRegion(331, 1) = "11"
        LocalRegion(331, 2) = "Fife"

        LocalRegion(332, 0) = "150"
        LocalRegion(332, 1) = "12"
        LocalRegion(332, 2) = "Glasgow"

        LocalRegion(333, 0) = "150"
        LocalRegion(333, 1) = "13"
        LocalRegion(333, 2) = "Inverness"

        LocalRegion(334, 0) = "150"
        LocalRegion(334, 1) = "14"
        LocalRegion(334, 2) = "Lanarkshire"

        LocalRegion(335, 0) = "150"
        LocalRegion(335, 1) = "15"
        LocalRegion(335, 2) = "Midlothian"

        LocalRegion(336, 0) = "150"
        LocalRegion(336, 1) = "16"
        LocalRegion(336, 2) = "Moray"

        LocalRegion(337, 0) = "150"
        LocalRegion(337, 1) = "17"
        LocalRegion(337, 2) = "North East"

        LocalRegion(338, 0) = "150"
        LocalRegion(338, 1) = "18"
        LocalRegion(338, 2) = "Orkney & Shetland"

        LocalRegion(339, 0) = "150"
        LocalRegion(339, 1) = "19"
        LocalRegion(339, 2) = "Perth & Kniross"

        LocalRegion(340, 0) = "150"
        LocalRegion(340, 1) = "20"
        LocalRegion(340, 2) = "Renfrewshire"

        LocalRegion(341, 0) = "150"
        LocalRegion(341, 1) = "21"
        LocalRegion(341, 2) = "Stirlingshire"

        LocalRegion(342, 0) = "150"
        LocalRegion(342, 1) = "22"
        LocalRegion(342, 2) = "West Coast"

        LocalRegion(343, 0) = "150"
        LocalRegion(343, 1) = "23"
        LocalRegion(343, 2) = "West Lothian"


        ' Rows 344 to 352 use country code "159", which Countries maps to South Africa.
        LocalRegion(344, 0) = "159"
        ' The South Africa rows carry region codes 1 to 9, each once, starting with "8" here.
        LocalRegion(344, 1) = "8"
        LocalRegion(344, 2) = "Eastern Cape"

        LocalRegion(345, 0) = "159"
        LocalRegion(345, 1) = "5"
        LocalRegion(345, 2) = "Free State"

        LocalRegion(346, 0) = "159"
        LocalRegion(346, 1) = "3"
        LocalRegion(346, 2) = "Gauteng"

        LocalRegion(347, 0) = "159"
        LocalRegion(347, 1) = "6"
        LocalRegion(347, 2) = "Kwazulu-Natal"

        LocalRegion(348, 0) = "159"
        LocalRegion(348, 1) = "2"
        LocalRegion(348, 2) = "Mpumalanga"

        LocalRegion(349, 0) = "159"
        LocalRegion(349, 1) = "7"
        LocalRegion(349, 2) = "Northern Cape"

        LocalRegion(350, 0) = "159"
        LocalRegion(350, 1) = "1"
        LocalRegion(350, 2) = "Limpopo"

        LocalRegion(351, 0) = "159"
        LocalRegion(351, 1) = "4"
        LocalRegion(351, 2) = "North West Province"

        LocalRegion(352, 0) = "159"
        LocalRegion(352, 1) = "9"
        LocalRegion(352, 2) = "Western Cape"


        ' Rows 353 to 368 use country code "160", which Countries maps to Spain.
        LocalRegion(353, 0) = "160"
        ' The Spain block holds region codes 1 to 16. The first six rows carry the odd codes 1 to
        ' 11, so the drop-down does not follow numeric order.
        LocalRegion(353, 1) = "1"
        LocalRegion(353, 2) = "Andalucia"

        LocalRegion(354, 0) = "160"
        LocalRegion(354, 1) = "3"
        LocalRegion(354, 2) = "Aragon"

        LocalRegion(355, 0) = "160"
        LocalRegion(355, 1) = "5"
        LocalRegion(355, 2) = "Asturias"

        LocalRegion(356, 0) = "160"
        LocalRegion(356, 1) = "7"
        LocalRegion(356, 2) = "Balearic Islands"

        LocalRegion(357, 0) = "160"
        LocalRegion(357, 1) = "9"
        LocalRegion(357, 2) = "Basque Country"

        LocalRegion(358, 0) = "160"
        LocalRegion(358, 1) = "11"
        LocalRegion(358, 2) = "Canary Islands"

        LocalRegion(359, 0) = "160"
        LocalRegion(359, 1) = "12"
        LocalRegion(359, 2) = "Cantabria"

        LocalRegion(360, 0) = "160"
        LocalRegion(360, 1) = "13"
        LocalRegion(360, 2) = "Castile-La Mancha"

        LocalRegion(361, 0) = "160"
        LocalRegion(361, 1) = "2"
        LocalRegion(361, 2) = "Castilla y León"

        LocalRegion(362, 0) = "160"
        LocalRegion(362, 1) = "4"
        LocalRegion(362, 2) = "Catalonia"

        LocalRegion(363, 0) = "160"
        LocalRegion(363, 1) = "6"
        LocalRegion(363, 2) = "Comunidad Valenciana"

        LocalRegion(364, 0) = "160"
        LocalRegion(364, 1) = "8"
        LocalRegion(364, 2) = "Extremadura"

        LocalRegion(365, 0) = "160"
        LocalRegion(365, 1) = "10"
        LocalRegion(365, 2) = "Galicia"

        LocalRegion(366, 0) = "160"
        LocalRegion(366, 1) = "14"
        LocalRegion(366, 2) = "Madrid"

        LocalRegion(367, 0) = "160"
        LocalRegion(367, 1) = "15"
        LocalRegion(367, 2) = "Murcia"

        LocalRegion(368, 0) = "160"
        LocalRegion(368, 1) = "16"
        LocalRegion(368, 2) = "Navarra"


        ' Rows 369 to 395 use country code "165", which Countries maps to Sweden.
        LocalRegion(369, 0) = "165"
        ' Sweden's 27 rows carry region codes 1 to 27, each once. GetRegionName("165", "27")
        ' matches at row 387, Skane.
        LocalRegion(369, 1) = "6"
        LocalRegion(369, 2) = "Angermanland"

        LocalRegion(370, 0) = "165"
        LocalRegion(370, 1) = "26"
        LocalRegion(370, 2) = "Belkinge"

        LocalRegion(371, 0) = "165"
        LocalRegion(371, 1) = "18"
        LocalRegion(371, 2) = "Bohulsan"

        LocalRegion(372, 0) = "165"
        LocalRegion(372, 1) = "9"
        LocalRegion(372, 2) = "Dalarna"

        LocalRegion(373, 0) = "165"
        LocalRegion(373, 1) = "17"
        LocalRegion(373, 2) = "Dalsland"

        LocalRegion(374, 0) = "165"
        LocalRegion(374, 1) = "10"
        LocalRegion(374, 2) = "Gastrikland"

        LocalRegion(375, 0) = "165"
        LocalRegion(375, 1) = "21"
        LocalRegion(375, 2) = "Goteborg"

        LocalRegion(376, 0) = "165"
        LocalRegion(376, 1) = "23"
        LocalRegion(376, 2) = "Gotland"

        LocalRegion(377, 0) = "165"
        LocalRegion(377, 1) = "25"
        LocalRegion(377, 2) = "Halland"

        LocalRegion(378, 0) = "165"
        LocalRegion(378, 1) = "8"
        LocalRegion(378, 2) = "Halsingland"

        LocalRegion(379, 0) = "165"
        LocalRegion(379, 1) = "5"
        LocalRegion(379, 2) = "Harjedalen"

        LocalRegion(380, 0) = "165"
        LocalRegion(380, 1) = "4"
        LocalRegion(380, 2) = "Jamtland"

        LocalRegion(381, 0) = "165"
        LocalRegion(381, 1) = "1"
        LocalRegion(381, 2) = "Lappland"

        LocalRegion(382, 0) = "165"
        LocalRegion(382, 1) = "7"
        LocalRegion(382, 2) = "Medelpad"

        LocalRegion(383, 0) = "165"
        LocalRegion(383, 1) = "16"
        LocalRegion(383, 2) = "Narke"

        LocalRegion(384, 0) = "165"
        LocalRegion(384, 1) = "2"
        LocalRegion(384, 2) = "Norrbotten"

        LocalRegion(385, 0) = "165"
        LocalRegion(385, 1) = "24"
        LocalRegion(385, 2) = "Oland"

        LocalRegion(386, 0) = "165"
        LocalRegion(386, 1) = "19"
        LocalRegion(386, 2) = "Ostergotland"

        LocalRegion(387, 0) = "165"
        LocalRegion(387, 1) = "27"
        LocalRegion(387, 2) = "Skane"

        LocalRegion(388, 0) = "165"
        LocalRegion(388, 1) = "22"
        LocalRegion(388, 2) = "Smaland"

        LocalRegion(389, 0) = "165"
        LocalRegion(389, 1) = "15"
        LocalRegion(389, 2) = "Sodermanland"

        LocalRegion(390, 0) = "165"
        LocalRegion(390, 1) = "14"
        LocalRegion(390, 2) = "Stockholm"

        LocalRegion(391, 0) = "165"
        LocalRegion(391, 1) = "13"
        LocalRegion(391, 2) = "Uppland"

        LocalRegion(392, 0) = "165"
        LocalRegion(392, 1) = "11"
        LocalRegion(392, 2) = "Varmland"

        LocalRegion(393, 0) = "165"
        LocalRegion(393, 1) = "3"
        LocalRegion(393, 2) = "Vasterboten"

        LocalRegion(394, 0) = "165"
        LocalRegion(394, 1) = "20"
        LocalRegion(394, 2) = "Vastergotland"

        LocalRegion(395, 0) = "165"
        LocalRegion(395, 1) = "12"
        LocalRegion(395, 2) = "Vastremanland"


        ' Rows 396 to 421 use country code "166", which Countries maps to Switzerland.
        LocalRegion(396, 0) = "166"
        ' The Switzerland block has 26 rows with region codes 1 to 26. Code "1", Zurich, is the
        ' last row of the group, at 421.
        LocalRegion(396, 1) = "19"
        LocalRegion(396, 2) = "Aargau/Argovia"

        LocalRegion(397, 0) = "166"
        LocalRegion(397, 1) = "10"
        LocalRegion(397, 2) = "Appenzell Ausserrhoden/Appenzell Outer Rhodes"

        LocalRegion(398, 0) = "166"
        LocalRegion(398, 1) = "16"
        LocalRegion(398, 2) = "Appenzell Innerrhoden/ Appenzell Inner Rhodes"

        LocalRegion(399, 0) = "166"
        LocalRegion(399, 1) = "15"
        LocalRegion(399, 2) = "Basel Land/ Basel Country"

        LocalRegion(400, 0) = "166"
        LocalRegion(400, 1) = "14"
        LocalRegion(400, 2) = "Basel Stadt/ Basel City"

        LocalRegion(401, 0) = "166"
        LocalRegion(401, 1) = "2"
        LocalRegion(401, 2) = "Bern/Berne"

        LocalRegion(402, 0) = "166"
        LocalRegion(402, 1) = "12"
        LocalRegion(402, 2) = "Freiburg/Fribourg"

        LocalRegion(403, 0) = "166"
        LocalRegion(403, 1) = "25"
        LocalRegion(403, 2) = "Geneve/Geneva"

        LocalRegion(404, 0) = "166"
        LocalRegion(404, 1) = "8"
        LocalRegion(404, 2) = "Glarus"

        LocalRegion(405, 0) = "166"
        LocalRegion(405, 1) = "18"
        LocalRegion(405, 2) = "Graubunden/Grisons"

        LocalRegion(406, 0) = "166"
        LocalRegion(406, 1) = "26"
        LocalRegion(406, 2) = "Jura"

        LocalRegion(407, 0) = "166"
        LocalRegion(407, 1) = "3"
        LocalRegion(407, 2) = "Luzer/Lucerne"

        LocalRegion(408, 0) = "166"
        LocalRegion(408, 1) = "24"
        LocalRegion(408, 2) = "Neuchatel"

        LocalRegion(409, 0) = "166"
        LocalRegion(409, 1) = "7"
        LocalRegion(409, 2) = "Nidwalden"

        LocalRegion(410, 0) = "166"
        LocalRegion(410, 1) = "6"
        LocalRegion(410, 2) = "Obwalden"

        LocalRegion(411, 0) = "166"
        LocalRegion(411, 1) = "17"
        LocalRegion(411, 2) = "Sankt Gallen/St. Gallen"

        LocalRegion(412, 0) = "166"
        LocalRegion(412, 1) = "9"
        LocalRegion(412, 2) = "Schaffhausen"

        LocalRegion(413, 0) = "166"
        LocalRegion(413, 1) = "5"
        LocalRegion(413, 2) = "Schwyz"

        LocalRegion(414, 0) = "166"
        LocalRegion(414, 1) = "13"
        LocalRegion(414, 2) = "Solothurn"

        LocalRegion(415, 0) = "166"
        LocalRegion(415, 1) = "20"
        LocalRegion(415, 2) = "Thurgau/Thurgovia"

        LocalRegion(416, 0) = "166"
        LocalRegion(416, 1) = "21"
        LocalRegion(416, 2) = "Ticino"

        LocalRegion(417, 0) = "166"
        LocalRegion(417, 1) = "4"
        LocalRegion(417, 2) = "Uri"

        LocalRegion(418, 0) = "166"
        LocalRegion(418, 1) = "23"
        LocalRegion(418, 2) = "Valais/Wallis"

        LocalRegion(419, 0) = "166"
        LocalRegion(419, 1) = "22"
        LocalRegion(419, 2) = "Vaud"

        LocalRegion(420, 0) = "166"
        LocalRegion(420, 1) = "11"
        LocalRegion(420, 2) = "Zug"

        LocalRegion(421, 0) = "166"
        LocalRegion(421, 1) = "1"
        LocalRegion(421, 2) = "Zurich"


        ' Rows 422 to 467 use country code "182", which Countries maps to United Kingdom.
        LocalRegion(422, 0) = "182"
        ' The United Kingdom block has 46 rows. The drop-down lists them in row order, so the
        ' values shown first are 1, 4 and 7, not 1, 2 and 3.
        LocalRegion(422, 1) = "1"
        LocalRegion(422, 2) = "Bedfordshire"

        LocalRegion(423, 0) = "182"
        LocalRegion(423, 1) = "4"
        LocalRegion(423, 2) = "Berkshire"

        LocalRegion(424, 0) = "182"
        LocalRegion(424, 1) = "7"
        LocalRegion(424, 2) = "Buckinghamshire"

        LocalRegion(425, 0) = "182"
        LocalRegion(425, 1) = "10"
        LocalRegion(425, 2) = "Cambridgeshire"

        LocalRegion(426, 0) = "182"
        LocalRegion(426, 1) = "13"
        LocalRegion(426, 2) = "Channel Islands"

        LocalRegion(427, 0) = "182"
        LocalRegion(427, 1) = "16"
        LocalRegion(427, 2) = "Cheshire"

        LocalRegion(428, 0) = "182"
        LocalRegion(428, 1) = "19"
        LocalRegion(428, 2) = "Cornwall"

        LocalRegion(429, 0) = "182"
        LocalRegion(429, 1) = "22"
        LocalRegion(429, 2) = "Cumbria"

        LocalRegion(430, 0) = "182"
        LocalRegion(430, 1) = "25"
        LocalRegion(430, 2) = "Derbyshire"

        LocalRegion(431, 0) = "182"
        LocalRegion(431, 1) = "28"
        LocalRegion(431, 2) = "Devon"

        LocalRegion(432, 0) = "182"
        LocalRegion(432, 1) = "31"
        LocalRegion(432, 2) = "Dorset"

        LocalRegion(433, 0) = "182"
        LocalRegion(433, 1) = "34"
        LocalRegion(433, 2) = "Durham"

        LocalRegion(434, 0) = "182"
        LocalRegion(434, 1) = "18"
        LocalRegion(434, 2) = "East Sussex"

        LocalRegion(435, 0) = "182"
        LocalRegion(435, 1) = "33"
        LocalRegion(435, 2) = "East Yorkshire"

        LocalRegion(436, 0) = "182"
        LocalRegion(436, 1) = "37"
        LocalRegion(436, 2) = "Essex"

        LocalRegion(437, 0) = "182"
        LocalRegion(437, 1) = "40"
        LocalRegion(437, 2) = "Gloucestershire"

        LocalRegion(438, 0) = "182"
        LocalRegion(438, 1) = "43"
        LocalRegion(438, 2) = "Hampshire"

        LocalRegion(439, 0) = "182"
        LocalRegion(439, 1) = "45"
        LocalRegion(439, 2) = "Hereford & Worcester"

        LocalRegion(440, 0) = "182"
        LocalRegion(440, 1) = "2"
        LocalRegion(440, 2) = "Hertfordshire"

        LocalRegion(441, 0) = "182"
        LocalRegion(441, 1) = "5"
        LocalRegion(441, 2) = "Isle of man"

        LocalRegion(442, 0) = "182"
        LocalRegion(442, 1) = "8"
        LocalRegion(442, 2) = "Isle of Wight"

        LocalRegion(443, 0) = "182"
        LocalRegion(443, 1) = "11"
        LocalRegion(443, 2) = "Kent"

        LocalRegion(444, 0) = "182"
        LocalRegion(444, 1) = "14"
        LocalRegion(444, 2) = "Lancashire"

        LocalRegion(445, 0) = "182"
        LocalRegion(445, 1) = "17"
        LocalRegion(445, 2) = "Leicestershire"

        LocalRegion(446, 0) = "182"
        LocalRegion(446, 1) = "20"
        LocalRegion(446, 2) = "Lincolnshire"

        LocalRegion(447, 0) = "182"
        LocalRegion(447, 1) = "23"
        LocalRegion(447, 2) = "London"

        LocalRegion(448, 0) = "182"
        LocalRegion(448, 1) = "26"
        LocalRegion(448, 2) = "Manchester"

        LocalRegion(449, 0) = "182"
        LocalRegion(449, 1) = "29"
        LocalRegion(449, 2) = "Merseyside"

        LocalRegion(450, 0) = "182"
        LocalRegion(450, 1) = "32"
        LocalRegion(450, 2) = "Middlesex"

        LocalRegion(451, 0) = "182"
        LocalRegion(451, 1) = "35"
        LocalRegion(451, 2) = "Norfolk"

        LocalRegion(452, 0) = "182"
        LocalRegion(452, 1) = "36"
        LocalRegion(452, 2) = "North Yorkshire"

        LocalRegion(453, 0) = "182"
        LocalRegion(453, 1) = "38"
        LocalRegion(453, 2) = "Northamptonshire"

        LocalRegion(454, 0) = "182"
        LocalRegion(454, 1) = "41"
        LocalRegion(454, 2) = "Northumberland"

        LocalRegion(455, 0) = "182"
        LocalRegion(455, 1) = "44"
        LocalRegion(455, 2) = "Nottinghamshire"

        LocalRegion(456, 0) = "182"
        LocalRegion(456, 1) = "46"
        LocalRegion(456, 2) = "Oxfordshire"

        LocalRegion(457, 0) = "182"
        LocalRegion(457, 1) = "3"
        LocalRegion(457, 2) = "Shropshire"

        LocalRegion(458, 0) = "182"
        LocalRegion(458, 1) = "6"
        LocalRegion(458, 2) = "Somerset"

        LocalRegion(459, 0) = "182"
        LocalRegion(459, 1) = "39"
        LocalRegion(459, 2) = "South Yorkshire"

        LocalRegion(460, 0) = "182"
        LocalRegion(460, 1) = "9"
        LocalRegion(460, 2) = "Staffordshire"

        LocalRegion(461, 0) = "182"
        LocalRegion(461, 1) = "12"
        LocalRegion(461, 2) = "Suffolk"

        LocalRegion(462, 0) = "182"
        LocalRegion(462, 1) = "15"
        LocalRegion(462, 2) = "Surrey"

        LocalRegion(463, 0) = "182"
        LocalRegion(463, 1) = "24"
        LocalRegion(463, 2) = "Warwickshire"

        LocalRegion(464, 0) = "182"
        LocalRegion(464, 1) = "21"
        LocalRegion(464, 2) = "West Sussex"

        LocalRegion(465, 0) = "182"
        LocalRegion(465, 1) = "42"
        LocalRegion(465, 2) = "West Yorkshire"

        LocalRegion(466, 0) = "182"
        LocalRegion(466, 1) = "27"
        LocalRegion(466, 2) = "Wiltshire"

        LocalRegion(467, 0) = "182"
        LocalRegion(467, 1) = "30"
        LocalRegion(467, 2) = "Worcestershire"


        ' Rows 468 to 520 use country code "183", which Countries maps to United States of
        ' America. GetRegionName("183", "5") returns California from row 472.
        LocalRegion(468, 0) = "183"
        LocalRegion(468, 1) = "1"
        LocalRegion(468, 2) = "Alabama"

        LocalRegion(469, 0) = "183"
        LocalRegion(469, 1) = "2"
        LocalRegion(469, 2) = "Alaska"

        LocalRegion(470, 0) = "183"
        LocalRegion(470, 1) = "3"
        LocalRegion(470, 2) = "Arizona"

        LocalRegion(471, 0) = "183"
        LocalRegion(471, 1) = "4"
        LocalRegion(471, 2) = "Arkansas"

        LocalRegion(472, 0) = "183"
        LocalRegion(472, 1) = "5"
        LocalRegion(472, 2) = "California"

        LocalRegion(473, 0) = "183"
        LocalRegion(473, 1) = "6"
        LocalRegion(473, 2) = "Colorado"

        LocalRegion(474, 0) = "183"
        LocalRegion(474, 1) = "7"
        LocalRegion(474, 2) = "Connecticut"

        LocalRegion(475, 0) = "183"
        LocalRegion(475, 1) = "8"
        LocalRegion(475, 2) = "Delaware"

        LocalRegion(476, 0) = "183"
        LocalRegion(476, 1) = "9"
        LocalRegion(476, 2) = "District of Columbia"

        LocalRegion(477, 0) = "183"
        LocalRegion(477, 1) = "10"
        LocalRegion(477, 2) = "Florida"

        LocalRegion(478, 0) = "183"
        LocalRegion(478, 1) = "11"
        LocalRegion(478, 2) = "Georgia"

        LocalRegion(479, 0) = "183"
        LocalRegion(479, 1) = "12"
        LocalRegion(479, 2) = "Hawaii"

        LocalRegion(480, 0) = "183"
        LocalRegion(480, 1) = "13"
        LocalRegion(480, 2) = "Idaho"

        LocalRegion(481, 0) = "183"
        LocalRegion(481, 1) = "14"
        LocalRegion(481, 2) = "Illinois"

        LocalRegion(482, 0) = "183"
        LocalRegion(482, 1) = "15"
        LocalRegion(482, 2) = "Indiana"

        LocalRegion(483, 0) = "183"
        LocalRegion(483, 1) = "16"
        LocalRegion(483, 2) = "Iowa"

        LocalRegion(484, 0) = "183"
        LocalRegion(484, 1) = "17"
        LocalRegion(484, 2) = "Kansas"

        LocalRegion(485, 0) = "183"
        LocalRegion(485, 1) = "18"
        LocalRegion(485, 2) = "Kentucky"

        LocalRegion(486, 0) = "183"
        LocalRegion(486, 1) = "19"
        LocalRegion(486, 2) = "Louisiana"

        LocalRegion(487, 0) = "183"
        LocalRegion(487, 1) = "21"
        LocalRegion(487, 2) = "Maine"

        LocalRegion(488, 0) = "183"
        LocalRegion(488, 1) = "22"
        LocalRegion(488, 2) = "Maryland"

        LocalRegion(489, 0) = "183"
        ' Massachusetts carries "20" but follows Maine "21" and Maryland "22". A lookup by code is
        ' unaffected; only the drop-down position differs from the code order.
        LocalRegion(489, 1) = "20"
        LocalRegion(489, 2) = "Massachusetts"

        LocalRegion(490, 0) = "183"
        LocalRegion(490, 1) = "23"
        LocalRegion(490, 2) = "Michigan"

        LocalRegion(491, 0) = "183"
        LocalRegion(491, 1) = "24"
        LocalRegion(491, 2) = "Minnesota"

        LocalRegion(492, 0) = "183"
        LocalRegion(492, 1) = "25"
        LocalRegion(492, 2) = "Mississippi"

        LocalRegion(493, 0) = "183"
        LocalRegion(493, 1) = "26"
        LocalRegion(493, 2) = "Missouri"

        LocalRegion(494, 0) = "183"
        LocalRegion(494, 1) = "27"
        LocalRegion(494, 2) = "Montana"

        LocalRegion(495, 0) = "183"
        LocalRegion(495, 1) = "28"
        LocalRegion(495, 2) = "Nebraska"

        LocalRegion(496, 0) = "183"
        LocalRegion(496, 1) = "29"
        LocalRegion(496, 2) = "Nevada"

        LocalRegion(497, 0) = "183"
        LocalRegion(497, 1) = "30"
        LocalRegion(497, 2) = "New Hampshire"

        LocalRegion(498, 0) = "183"
        LocalRegion(498, 1) = "31"
        LocalRegion(498, 2) = "New Jersey"

        LocalRegion(499, 0) = "183"
        LocalRegion(499, 1) = "32"
        LocalRegion(499, 2) = "New Mexico"

        LocalRegion(500, 0) = "183"
        LocalRegion(500, 1) = "33"
        LocalRegion(500, 2) = "New York"

        LocalRegion(501, 0) = "183"
        LocalRegion(501, 1) = "34"
        LocalRegion(501, 2) = "North Carolina"

        LocalRegion(502, 0) = "183"
        LocalRegion(502, 1) = "35"
        LocalRegion(502, 2) = "North Dakota"

        LocalRegion(503, 0) = "183"
        LocalRegion(503, 1) = "36"
        LocalRegion(503, 2) = "Ohio"

        LocalRegion(504, 0) = "183"
        LocalRegion(504, 1) = "37"
        LocalRegion(504, 2) = "Oklahoma"

        LocalRegion(505, 0) = "183"
        LocalRegion(505, 1) = "38"
        LocalRegion(505, 2) = "Oregon"

        LocalRegion(506, 0) = "183"
        LocalRegion(506, 1) = "39"
        LocalRegion(506, 2) = "Pennsylvania"

        LocalRegion(507, 0) = "183"
        LocalRegion(507, 1) = "40"
        ' The same name also appears under Bahamas as ("12", "10"). Lookups go by code pair and
        ' never by name, so the two rows do not interfere.
        LocalRegion(507, 2) = "Puerto Rico"

        LocalRegion(508, 0) = "183"
        LocalRegion(508, 1) = "41"
        LocalRegion(508, 2) = "Rhode Island"

        LocalRegion(509, 0) = "183"
        LocalRegion(509, 1) = "42"
        LocalRegion(509, 2) = "South Carolina"

        LocalRegion(510, 0) = "183"
        LocalRegion(510, 1) = "43"
        LocalRegion(510, 2) = "South Dakota"

        LocalRegion(511, 0) = "183"
        LocalRegion(511, 1) = "44"
        LocalRegion(511, 2) = "Tennessee"

        LocalRegion(512, 0) = "183"
        LocalRegion(512, 1) = "45"
        LocalRegion(512, 2) = "Texas"

        LocalRegion(513, 0) = "183"
        LocalRegion(513, 1) = "47"
        LocalRegion(513, 2) = "Utah"

        LocalRegion(514, 0) = "183"
        LocalRegion(514, 1) = "49"
        LocalRegion(514, 2) = "Vermont"

        LocalRegion(515, 0) = "183"
        LocalRegion(515, 1) = "46"
        ' Region code "46" sits after "49" in row order. GetRegionName("183", "46") still returns
        ' Virgin Islands, at row 515.
        LocalRegion(515, 2) = "Virgin Islands"

        LocalRegion(516, 0) = "183"
        LocalRegion(516, 1) = "48"
        LocalRegion(516, 2) = "Virginia"

        LocalRegion(517, 0) = "183"
        LocalRegion(517, 1) = "50"
        LocalRegion(517, 2) = "Washington"

        LocalRegion(518, 0) = "183"
        LocalRegion(518, 1) = "51"
        LocalRegion(518, 2) = "West Verginia"

        LocalRegion(519, 0) = "183"
        LocalRegion(519, 1) = "52"
        LocalRegion(519, 2) = "Wisconsin"

        LocalRegion(520, 0) = "183"
        LocalRegion(520, 1) = "53"
        LocalRegion(520, 2) = "Wyoming"


        ' Rows 521 to 533 use country code "190", which Countries maps to Wales. A country with no
        ' rows here gets only the "-- All --" entry in the region drop-down, and GetRegionName
        ' returns "" for it.
        LocalRegion(521, 0) = "190"
        ' The Wales rows run from region code 1 to 13 in order, so row 520 + code holds each one.
        LocalRegion(521, 1) = "1"
        LocalRegion(521, 2) = "Cardiganshire"

        LocalRegion(522, 0) = "190"
        LocalRegion(522, 1) = "2"
        LocalRegion(522, 2) = "Carmarthenshire"

        LocalRegion(523, 0) = "190"
        LocalRegion(523, 1) = "3"
        LocalRegion(523, 2) = "Conway"

        LocalRegion(524, 0) = "190"
        LocalRegion(524, 1) = "4"
        LocalRegion(524, 2) = "Denbighshire"

        LocalRegion(525, 0) = "190"
        LocalRegion(525, 1) = "5"
        LocalRegion(525, 2) = "Flintshire"

        LocalRegion(526, 0) = "190"
        LocalRegion(526, 1) = "6"
        LocalRegion(526, 2) = "Gwynedd"

        LocalRegion(527, 0) = "190"
        LocalRegion(527, 1) = "7"
        LocalRegion(527, 2) = "Isle of Andglesey"

        LocalRegion(528, 0) = "190"
        LocalRegion(528, 1) = "8"
        LocalRegion(528, 2) = "Mid Glamorgan"

        LocalRegion(529, 0) = "190"
        LocalRegion(529, 1) = "9"
        LocalRegion(529, 2) = "Pembrokeshire"

        LocalRegion(530, 0) = "190"
        LocalRegion(530, 1) = "10"
        LocalRegion(530, 2) = "Powys"

        LocalRegion(531, 0) = "190"
        LocalRegion(531, 1) = "11"
        LocalRegion(531, 2) = "South Glamorgan"

        LocalRegion(532, 0) = "190"
        LocalRegion(532, 1) = "12"
        LocalRegion(532, 2) = "West Glamorgan"

        ' This is the last row, and its index equals RegionCount. Adding a row without raising
        ' RegionCount throws IndexOutOfRangeException inside the module initialiser.
        LocalRegion(533, 0) = "190"
        LocalRegion(533, 1) = "13"
        LocalRegion(533, 2) = "Wrexham"

    End Sub

    ''' <summary>
    ''' Returns the display name for a country code, or "" when the code is empty or not found. It
    ''' reads the loaded file rows when there are any, and otherwise reads the built-in Countries
    ''' table.
    ''' </summary>
    Function GetCountryName(ByVal CountryCode As String) As String
        ' Used only in the built-in branch. The file branch walks CountryRegionList with For Each
        ' and never reads I.
        Dim I As Integer

        ' Starts one below the first index because the loop increments before it tests. The rows
        ' examined are therefore 0 through CountryCount.
        I = -1
        ' Assigning to the function name sets the return value up front. Every path that finds
        ' nothing, including the guard and a file list with no matching row, returns "" rather
        ' than Nothing.
        GetCountryName = ""
        ' In VB, comparing a String with Nothing treats Nothing as "". An empty code is rejected
        ' here in the same way as a null one, and the result stays "".
        If CountryCode <> Nothing Then            '//**//ADDED TO CALL FUNCTION IF A PROPER PARAMETER (A COUNTRY CODE IS PASSED)
            ' The source is chosen all or nothing. If the loaded list lacks a code that the
            ' built-in table has, for example "194", the lookup returns "" and does not fall back
            ' to Countries.
            If CountryRegionList.Count > 0 Then
                ' The file holds one row per region, so a country code repeats across many rows.
                ' The first row with the code supplies the name.
                For Each EachCountry As SystemFunctions.CountryRegions In CountryRegionList
                    ' This is exact string equality with no trimming or numeric conversion, so a
                    ' file row holding " 4" or "04" does not match "4".
                    If EachCountry.CountryCode = CountryCode Then
                        ' The name comes from the first region row with this code. If later rows
                        ' carry a different spelling for the same code, that spelling is never
                        ' returned.
                        GetCountryName = EachCountry.CountryName
                        ' Leaving at the first match avoids walking the rest of the list, which
                        ' has one entry per region rather than per country.
                        Exit For
                    End If
                Next
            Else
                ' Stops after index CountryCount has been checked. For example, code "4" matches
                ' at index 3 and returns Andorra. An unknown code runs through all 194 rows and
                ' leaves the result as "".
                Do While I < CountryCount
                    I = I + 1
                    ' Only the code column is searched, never the name column. Passing a display
                    ' name such as "Andorra" finds nothing and returns "".
                    If Countries(I, 0) = CountryCode Then
                        GetCountryName = Countries(I, 1)
                        ' Codes in the table are unique, so leaving early does not change the
                        ' result. It only saves the remaining passes, for example 11 of them after
                        ' a match on "183".
                        Exit Do
                    End If
                Loop
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the region name for a country and region pair, or "" when either code is empty or
    ''' the pair is not found. Both codes are needed because region codes repeat between countries:
    ''' region "1" exists under Andorra's neighbours, Australia, Canada and many others.
    ''' </summary>
    Function GetRegionName(ByVal CountryCode As String, ByVal RegionCode As String) As String

        Dim I As Integer

        ' With the built-in data, a region code of "0", the value of the -- All -- entry, matches
        ' no row, so the function returns "" for it.
        GetRegionName = ""
        I = -1
        ' Both comparisons are evaluated, because this uses And rather than AndAlso. Neither
        ' comparison has side effects, so only the combined result matters.
        If CountryCode <> Nothing And RegionCode <> Nothing Then
            ' As with GetCountryName, a loaded list is searched on its own. A country and region
            ' pair that exists only in the built-in table returns "" once the file has rows.
            If CountryRegionList.Count > 0 Then
                ' This loop does not stop when it moves past the rows of the requested country. A
                ' miss therefore costs a full pass over every loaded row.
                For Each EachCountry As SystemFunctions.CountryRegions In CountryRegionList
                    ' The country test comes first. Only rows of the requested country go on to
                    ' have their region code compared.
                    If EachCountry.CountryCode = CountryCode Then
                        ' Only the first row that matches both codes is used.
                        If RegionCode = EachCountry.RegionCode Then
                            ' Only the region name is taken from the row. Its country name plays
                            ' no part in the result.
                            GetRegionName = EachCountry.RegionName
                            ' The first row that matches both codes wins, so a later duplicate
                            ' pair in the file is never returned.
                            Exit For
                        End If
                    End If
                Next
            Else
                ' Same pre-increment scan as GetCountryName, covering indexes 0 through
                ' RegionCount.
                Do While I < RegionCount
                    I = I + 1
                    ' GetRegionName("4", "9") passes this test at rows 0 to 3, finds no region "9"
                    ' among them, and scans on to row 533 before returning "".
                    If LocalRegion(I, 0) = CountryCode Then
                        ' Region codes repeat across countries, so this test on its own would be
                        ' ambiguous. For ("9", "5"), row 37 passes the country test but fails
                        ' here, and row 38 matches.
                        If LocalRegion(I, 1) = RegionCode Then
                            GetRegionName = LocalRegion(I, 2)
                            ' Without this exit, the scan would continue through the remaining
                            ' rows to no effect, because pairs in the built-in table do not
                            ' repeat.
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Function

    ''' <summary>
    ''' Loads regions.db from the common application data folder into CountryRegionList. If the file
    ''' is missing, nothing changes and the built-in tables stay in use. Rows are appended to
    ''' whatever the list already holds, so calling this twice adds every row again.
    ''' </summary>
    Function RestoreCountryRegions() As Boolean
        Dim RegionText As String = ""
        ' One array is reused for the header and for each data line. Every Split replaces it, so
        ' no fields carry over from the previous line.
        Dim CountryRegionRow() As String
        Try
            ' A missing file is not an error here: no message is shown and the list is left
            ' unchanged.
            If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\daldevan\regions.db") = True Then
                ' Load country regions in array here
                Using reader As New System.IO.StreamReader(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\daldevan\regions.db")
                    ' The first line is a header, not a data row. If the file is empty, ReadLine
                    ' returns Nothing and the Split call throws, which ends in the catch block
                    ' below.
                    RegionText = reader.ReadLine       ' READ FIRST LINE OF THE REGIONS TABLE
                    ' Only field 1 of the header is used. Field 0 and any later fields are read
                    ' but never checked.
                    CountryRegionRow = RegionText.Split(","c)
                    ' The second comma-separated field of the header is stored as the database
                    ' version. A header with no comma throws IndexOutOfRangeException here before
                    ' any row is read.
                    RegionsDatabaseVersion = CountryRegionRow(1)
                    ' Reads the first data line. If the file holds only the header, this is
                    ' Nothing, the loop body never runs, and the function returns True with no
                    ' rows added, so lookups stay on the built-in tables.
                    RegionText = reader.ReadLine
                    ' ReadLine returns Nothing at end of file. A blank line is passed over.
                    Do Until RegionText Is Nothing
                        ' This is a plain comma split with no quoting. A field that contains a
                        ' comma moves the later fields along by one position.
                        CountryRegionRow = RegionText.Split(","c)
                        ' The four fields are passed in file order. A line with fewer than four
                        ' fields throws, and the rows added before it are dropped below.
                        If RegionText <> "" Then CountryRegionList.Add(New SystemFunctions.CountryRegions(CountryRegionRow(0), CountryRegionRow(1), CountryRegionRow(2), CountryRegionRow(3)))
                        ' Reading at the end of the body is what advances the loop. If a line
                        ' throws, the Using block disposes the reader before control reaches the
                        ' catch.
                        RegionText = reader.ReadLine
                    Loop
                End Using
            End If
            ' Reached both when the file is missing and when every line was read, so True does not
            ' mean that rows were loaded. The list gains rows only if the file had at least one
            ' non-blank data line.
            RestoreCountryRegions = True
        Catch ex As Exception
            ' Every read or format failure ends here with the same message and returns False. A
            ' partial list is emptied, so lookups go back to the built-in tables.
            CountryRegionList.Clear()
            ' The message carries no exception detail, so a short line, a missing header comma and
            ' a read failure all look the same. The function then ends without assigning its name
            ' and returns the Boolean default, False.
            MessageBox.Show("The regions.db file could not be read." & Chr(13) & Chr(10), "Error reading regions.db file", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Fills a country drop-down with one entry per country. Entries come from the loaded file when
    ''' it has rows, and from the built-in table otherwise.
    ''' </summary>
    Function AddCountriesToCountryComboBox(ByRef Country As System.Windows.Forms.ComboBox) As Boolean
        ' A new list is built on every call and handed to the box as its data source, so earlier
        ' entries never accumulate across calls.
        Dim LocCountries As New ArrayList
        ' Holds the code of the previous file row, so that consecutive rows of one country produce
        ' a single entry.
        Dim LastRowCountryCode As String

        ' Starts as "", so the first row always adds its country unless its own code is "". In
        ' that case the whole run of rows with an empty code adds nothing.
        LastRowCountryCode = ""
        ' The file list is used as soon as it has any rows. A file that names only a few countries
        ' therefore shrinks the country box to those countries.
        If CountryRegionList.Count > 0 Then
            For Each EachRegion As SystemFunctions.CountryRegions In CountryRegionList
                ' A code is only checked against the code on the previous row. File rows must be
                ' grouped by country code, or a country appears once for each separate run of its
                ' rows. The drop-down keeps the order the countries appear in the file.
                If EachRegion.CountryCode <> LastRowCountryCode Then
                    ' The two-field type holds the code as RegionID and the name as RegionValue,
                    ' which the bindings below refer to. The name comes from the first row of each
                    ' run.
                    LocCountries.Add(New SystemFunctions.LocalRegions(EachRegion.CountryCode, EachRegion.CountryName))
                    ' Updated only when the code changes, which is what collapses a run into one
                    ' entry. For rows coded 4, 4, 4, 5, 4, the box lists countries 4, 5 and then 4
                    ' again.
                    LastRowCountryCode = EachRegion.CountryCode
                End If
            Next
        Else
            ' The range includes CountryCount, so all 194 built-in countries are listed in the
            ' table's alphabetical order.
            For C = 0 To CountryCount Step 1
                ' Rows are added in array order, so the box position equals the row index.
                ' Position 182 yields code "183", and position 0 yields code "1".
                LocCountries.Add(New SystemFunctions.LocalRegions(Countries(C, 0), Countries(C, 1)))
            Next
        End If
        ' Until ValueMember is set two lines below, SelectedValue returns the whole item rather
        ' than its code.
        Country.DataSource = LocCountries
        ' These strings must match the property names of SystemFunctions.LocalRegions. If they do
        ' not, binding falls back to showing the object's ToString text.
        Country.DisplayMember = "RegionValue"
        ' The country code becomes SelectedValue, and AddRegionsToRegionComboBox compares region
        ' rows against it.
        Country.ValueMember = "RegionID"
    End Function

    ''' <summary>
    ''' Rebuilds the region drop-down for the country currently selected in myCountry. "-- All --"
    ''' is always the first entry. The country box must already be bound with a selection, because
    ''' SelectedValue.ToString throws when nothing is selected.
    ''' </summary>
    Function AddRegionsToRegionComboBox(ByVal myCountry As ComboBox, ByVal myRegion As ComboBox) As Boolean

        ' This local list hides the module-level LocalRegion array of the same name. That is why
        ' the built-in table is reached as Regions.LocalRegion below.
        Dim LocalRegion As New ArrayList
        ' The data source must be cleared before Items.Clear. Windows Forms throws if the Items
        ' collection of a data-bound ComboBox is modified.
        myRegion.DataSource = Nothing
        ' myRegion is passed ByVal, but ComboBox is a reference type, so these changes act on the
        ' caller's box. Resetting both members here means the new list is bound below from a
        ' cleared state.
        myRegion.DisplayMember = Nothing
        myRegion.ValueMember = Nothing
        ' With the data source already removed, this clears any items left from earlier use. The
        ' box is filled again only by the binding at the end.
        myRegion.Items.Clear()
        ' Code "0" stands for every region. None of the built-in region codes is 0, because they
        ' start at 1.
        LocalRegion.Add(New SystemFunctions.LocalRegions("0", "-- All --"))
        ' The file list is used whenever it has rows. A country selected from the built-in box but
        ' absent from the file then shows only -- All --.
        If CountryRegionList.Count > 0 Then
            ' SelectedValue is converted to text on every pass, and the value does not change
            ' during the loop. A file row matches only if its code is exactly that text.
            For Each EachCountry As SystemFunctions.CountryRegions In CountryRegionList
                ' Codes are compared as text against the country box's SelectedValue, which is the
                ' country code set up by AddCountriesToCountryComboBox.
                If EachCountry.CountryCode = myCountry.SelectedValue.ToString Then
                    ' File rows with an empty region code are skipped. Only rows that carry a
                    ' region code appear in the drop-down.
                    If EachCountry.RegionCode <> "" Then
                        ' Rows are added in file order, with no sort and no duplicate check. Two
                        ' file rows that share a region code under one country both appear.
                        LocalRegion.Add(New SystemFunctions.LocalRegions(EachCountry.RegionCode, EachCountry.RegionName))
                    End If
                End If
            Next
        Else
            ' Scans all 534 built-in rows. Rows with no matching country code add nothing, so an
            ' unknown country leaves only "-- All --".
            For C = 0 To RegionCount Step 1
                ' Qualified with the module name because the local LocalRegion list hides the
                ' array.
                If Regions.LocalRegion(C, 0) = myCountry.SelectedValue.ToString Then
                    ' Rows are added in table order. For Angola, code "5", the box lists -- All
                    ' --, then Bengo with value "7", then Benguela with "13". SelectedIndex 1
                    ' therefore yields "7", not "1".
                    LocalRegion.Add(New SystemFunctions.LocalRegions(Regions.LocalRegion(C, 1), Regions.LocalRegion(C, 2)))
                End If
            Next
        End If
        ' Binding selects the first item, so the region box starts on "-- All --".
        myRegion.DataSource = LocalRegion
        ' The display member matches the country box, so both boxes show the RegionValue text of
        ' their items.
        myRegion.DisplayMember = "RegionValue"
        ' After this, SelectedValue is "0" for -- All -- and a region code otherwise. Passed with
        ' the country's SelectedValue to GetRegionName, "0" gives "" when the built-in table is in
        ' use.
        myRegion.ValueMember = "RegionID"
    End Function
End Module
