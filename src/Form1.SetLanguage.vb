' Translates the main window and its companion forms by filling the shared LanguageBD string table
' and then copying entries from it into captions. The table comes either from built-in English
' strings or, for any other CurLang, from the "Translate" section of an INI file under LangPath.
' After that, the method pushes the table into several places: every control or tool strip item
' whose Tag holds an index, list view column headers, combo box item lists, tab pages, menu items
' and status bar counters. Form14, Form15, Form16 and Form6 are touched only while visible. The
' two combo box selections are saved before their lists are rebuilt and restored afterwards.
' AdaptControls runs last.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads CurLang and LangPath and writes LanguageBD indexes up to 440, so the table must hold
    ''' at least 441 entries. The method can be called again whenever the language changes, because
    ''' every list it fills is cleared first and every derived entry is rebuilt from scratch.
    ''' </summary>
    Sub SetLanguage()
        ' Any statement that fails is skipped and the next one runs. That covers a non-numeric
        ' Tag, a missing column, tab page or tree node, or an index past the end of LanguageBD.
        ' One bad caption therefore never stops the rest of the refresh, but such failures also
        ' pass without notice.
        On Error Resume Next
        ' Clearing a combo box's Items resets its SelectedIndex to -1, so both selections are
        ' recorded here before ComboBox4 and ComboBox10 are rebuilt further down. They are
        ' restored by position once the new items are in place.
        SaveComboBoxIndrx(4) = ComboBox4.SelectedIndex
        SaveComboBoxIndrx(10) = ComboBox10.SelectedIndex
        ' ii and ia drive the loops; tim and tic hold a comma-separated number list and its split
        ' parts; tio and tuo hold a looked-up caption; teo walks the tool strip items.
        Dim ii, ia As Integer
        Dim tim As String
        Dim tic(), tuo, tio As String
        Dim teo As Integer
        ' LCase on both sides makes the match case-insensitive. Only this built-in name skips the
        ' INI file, and every other value of CurLang is treated as a file name under LangPath.
        If LCase(CurLang) = LCase("English [Default]") Then
            ' Indexes 0 to 64 are descriptions of registry problems found by a scan. The higher
            ' blocks are captions for the user interface. Indexes 65 to 79, 199, 318, 342, 346 and
            ' 351 are not assigned in this branch, so they keep whatever they held before this
            ' call.
            LanguageBD(0) = "Start Scan"
            LanguageBD(1) = "File or directory does not exist"
            LanguageBD(2) = "File does not exist"
            LanguageBD(3) = "Current key does not contain given 'Order' and therefore can be removed by"
            LanguageBD(4) = "This record points to a missing file in Start menu"
            LanguageBD(5) = "Company unknown"
            LanguageBD(6) = "Font does not exist"
            LanguageBD(7) = "Help files does not exist"
            LanguageBD(8) = "Extension of the file points to non existing key"
            LanguageBD(9) = "Value points to the missing CLSID"
            LanguageBD(10) = "The key points to the missing CLSID"
            LanguageBD(11) = "The 'Command' key does not contain necessary information"
            LanguageBD(12) = "The value does not contain necessary information"
            LanguageBD(13) = "Icon file or icon libraries does not exist"
            LanguageBD(14) = "The key 'DefaultIcon' contains invalid path to icon file"
            LanguageBD(15) = "The key 'DefaultIcon' does not contain path to icon file"
            LanguageBD(16) = "The key 'InprocServer32' contains invalid path (file does not exist)"
            LanguageBD(17) = "The key 'InprocServer32' does not contain path"
            LanguageBD(18) = "The key 'InprocServer' contains invalid path (file does not exist)"
            LanguageBD(19) = "The key 'InprocServer' does not contain path"
            LanguageBD(20) = "The key 'ProgID' does not contain necessary given for OS"
            LanguageBD(21) = "The key 'HELPDIR' does not contain necessary given for OS"
            LanguageBD(22) = "The key 'HELPDIR' contains invalid path to directory"
            LanguageBD(23) = "The key does not contain necessary information"
            LanguageBD(24) = "Dir does not exist"
            LanguageBD(25) = "The key points to the missing key in section of the uninstall programs"
            LanguageBD(26) = "The uninstall file does not exist"
            LanguageBD(27) = "The 'command' key or 'DropTarget' is absent"
            LanguageBD(28) = "The 'command' key does not contain necessary given for OS"
            LanguageBD(29) = "The 'command' key is absent"
            LanguageBD(30) = "The sound file does not exist"
            LanguageBD(31) = "Type file is not registered in system"
            LanguageBD(32) = "Interface points to not existing CLSID"
            LanguageBD(33) = "Interface points to not existing subkey in TypeLib"
            LanguageBD(34) = "The key 'WIN32' does not contain necessary given for OS or is absent"
            LanguageBD(35) = "The key 'WIN32' does not contain necessary given for OS"
            LanguageBD(36) = "The key 'WIN32' contains invalid path to file"
            LanguageBD(37) = "The shortcut points to the missing object (file or directory)"
            LanguageBD(38) = "Parameter 'AppID' points to the missing key in AppID"
            LanguageBD(39) = "Value points to the missing key in TypeLib"
            LanguageBD(40) = "The key 'ProgID' points to the missing key"
            LanguageBD(41) = "The key 'VersionIndependentProgID' points to the missing key"
            LanguageBD(42) = "The key 'LocalServer32' does not contain necessary information"
            LanguageBD(43) = "The key 'LocalServer32' does not contain path"
            LanguageBD(44) = "The key 'ToolboxBitmap32' does not contain necessary information"
            LanguageBD(45) = "The key 'ToolboxBitmap32' does not contain path"
            LanguageBD(46) = "Parameter in 'IconHandler' does not contain necessary information"
            LanguageBD(47) = "Parameter in 'IconHandler' points to the missing key in 'CLSID'"
            LanguageBD(48) = "Parameter in 'DropHandler' does not contain necessary information"
            LanguageBD(49) = "Parameter in 'DropHandler' points to the missing key in 'CLSID'"
            LanguageBD(50) = "Empty key"
            LanguageBD(51) = "The key 'CurVer' points to the missing key"
            LanguageBD(52) = "The key 'Shell' does not contain keys in itself"
            LanguageBD(53) = "Invalid 'ProgID'"
            LanguageBD(54) = "The keys 'Command' and 'DropTarget' contains invalid information"
            ' The literal marker |:| is stored as is; nothing in this method replaces it.
            LanguageBD(55) = "The key |:| points to the missing key in 'Component Categories'"
            LanguageBD(56) = "The key 'LocalServer' does not contain necessary information"
            LanguageBD(57) = "The key 'LocalServer'does not contain path"
            LanguageBD(58) = "The key 'InprocHandler32' does not contain necessary information"
            LanguageBD(59) = "The key 'InprocHandler32' does not contain path"
            LanguageBD(60) = "The key 'InprocHandler' does not contain necessary information"
            LanguageBD(61) = "The key 'InprocHandler' does not contain path"
            LanguageBD(62) = "Parameter in 'PropertyHandler' does not contain necessary information"
            LanguageBD(63) = "Parameter in 'PropertyHandler' points to the missing key in 'CLSID'"
            LanguageBD(64) = "Value points to the missing key"

            LanguageBD(80) = "Settings"
            LanguageBD(81) = "Rescue Center"
            LanguageBD(82) = "Software setting"
            LanguageBD(83) = "Search In Registry"
            LanguageBD(84) = "Value Name"
            LanguageBD(85) = "Value Data"
            LanguageBD(86) = "Key"

            LanguageBD(87) = "Description"
            LanguageBD(88) = "Search:"

            LanguageBD(89) = "Object"
            LanguageBD(90) = "Size"
            LanguageBD(91) = "Search History"
            LanguageBD(92) = "Type"
            LanguageBD(93) = "Information"
            LanguageBD(94) = "Date & Time"

            LanguageBD(95) = "Software"
            LanguageBD(96) = "Publisher"
            LanguageBD(97) = "Uninstall path"
            LanguageBD(98) = "Name"
            LanguageBD(99) = "Path"

            LanguageBD(100) = "General"
            LanguageBD(101) = "Select all"
            LanguageBD(102) = "Deselect all"
            LanguageBD(103) = "Ignored List"
            LanguageBD(104) = "Search errors:"

            LanguageBD(105) = "ActiveX/COM"
            LanguageBD(106) = "FileType"
            LanguageBD(107) = "App Path"
            LanguageBD(108) = "StartUP"
            LanguageBD(109) = "Shared DLL"
            LanguageBD(110) = "Uninstall"
            LanguageBD(111) = "History List"
            LanguageBD(112) = "Start Menu"
            LanguageBD(113) = "Font"
            LanguageBD(114) = "Help"
            LanguageBD(115) = "Sound"
            LanguageBD(116) = "Deep Scan"

            LanguageBD(117) = "Thread count:"
            LanguageBD(118) = "Backups:"
            LanguageBD(119) = "Create Backups"
            LanguageBD(120) = "Restore"
            LanguageBD(121) = "Delete"
            LanguageBD(122) = "Preview"
            LanguageBD(123) = "View"
            LanguageBD(124) = "Uninstall"
            LanguageBD(125) = "Refresh"
            LanguageBD(126) = "Show items"
            LanguageBD(127) = "Add"
            LanguageBD(128) = "Back"
            LanguageBD(129) = "Start search"
            LanguageBD(130) = "Path search"

            LanguageBD(131) = "Key"
            LanguageBD(132) = "Settings"
            LanguageBD(133) = "Search in key name"
            LanguageBD(134) = "Search in value name"
            LanguageBD(135) = "Search whole words"
            LanguageBD(136) = "Search in value data:"
            LanguageBD(137) = "String"
            LanguageBD(138) = "Dword"
            LanguageBD(139) = "Qword"
            LanguageBD(140) = "ExpandString"
            LanguageBD(141) = "MultiString"
            LanguageBD(142) = "Binary"
            LanguageBD(143) = "Show Results"
            LanguageBD(144) = "* Optional parameter"
            LanguageBD(145) = "** Degrades performance scanning"

            LanguageBD(146) = "Total Errors:"

            LanguageBD(147) = "Start Scan"
            ' The <?> marker is stored as is and is not filled in by this method.
            LanguageBD(148) = "For delete the selected <?> errors in registry"
            LanguageBD(149) = "Press button 'Go' to start delete errors"
            LanguageBD(150) = "Go"
            LanguageBD(151) = "Yes"
            LanguageBD(152) = "No"
            LanguageBD(153) = "Do you really want to delete the uninstall entry in registry?"
            LanguageBD(154) = "Path:"
            LanguageBD(155) = "Name:"
            LanguageBD(156) = "Please wait.."

            LanguageBD(157) = "Add exclusion"
            LanguageBD(158) = "Key"
            LanguageBD(159) = "Value Name"
            LanguageBD(160) = "Value Data"

            LanguageBD(161) = "Found errors:"
            LanguageBD(162) = "Selected:"

            LanguageBD(163) = "Clear error"
            LanguageBD(164) = "Found:"

            LanguageBD(165) = "Thread"

            LanguageBD(166) = "Start page"
            LanguageBD(167) = "Move files and folders to the Recycle Bin instead of deleting"
            LanguageBD(168) = "Remember window size on exit"
            LanguageBD(169) = "Ignore removable drives*"
            LanguageBD(170) = "Default"
            LanguageBD(171) = "* Recommended"
            ' Entry 172 is built from entry 103 rather than written out, so it always equals that
            ' text plus a colon. Entry 103 must therefore already be set above this point.
            LanguageBD(172) = LanguageBD(103) & ":"
            LanguageBD(173) = "Add Key"
            LanguageBD(174) = "Add Value name"
            LanguageBD(175) = "Add Value data"
            LanguageBD(183) = "All"
            LanguageBD(184) = "All Errors"
            LanguageBD(185) = "Stop"
            LanguageBD(186) = "Find errors in the registry completed."
            LanguageBD(187) = "Scan stopped by user."
            LanguageBD(188) = "Press Start Buton for search errors in registry"
            LanguageBD(189) = "Seconds to start the auto delete:"
            LanguageBD(190) = "Scanning:"
            LanguageBD(191) = "Step 1: Scan"
            LanguageBD(192) = "Step 2: Delete"
            LanguageBD(193) = "Stop"
            LanguageBD(194) = "Clear Now"
            LanguageBD(195) = "Clear"
            LanguageBD(196) = "Errors"
            LanguageBD(197) = "Items"
            LanguageBD(198) = "Scan progress:"
            LanguageBD(200) = "All Root"
            LanguageBD(201) = "Deselect all"

            LanguageBD(202) = "Registry Cleaner"
            LanguageBD(203) = "Disk Cleaner"
            LanguageBD(204) = "History Cleaning"
            LanguageBD(205) = "Automatic Cleaning"
            LanguageBD(206) = "Manual Cleaning"
            LanguageBD(207) = "StartUp Manager"
            LanguageBD(208) = "Uninstall Manager"
            LanguageBD(209) = "Tools"

            LanguageBD(210) = "Automatic search:"
            LanguageBD(211) = "Registry Errors"
            LanguageBD(212) = "Junk files"
            LanguageBD(213) = "History"
            LanguageBD(214) = "Automatic delete:"
            LanguageBD(215) = "Automatic delete after scan"
            LanguageBD(216) = "Delay in Seconds to start the delete"
            LanguageBD(217) = "Rescan some categories if need in Cydetra Registry Cleaner"
            LanguageBD(218) = "Max count of rescan"
            LanguageBD(219) = "Program Settings"

            LanguageBD(220) = "Search in One Click"
            LanguageBD(221) = "Menu"
            LanguageBD(222) = "Fast Search"
            LanguageBD(223) = "Full Search"
            LanguageBD(224) = "User search"
            LanguageBD(225) = "* Recommended for frequent use."
            LanguageBD(226) = "Full search requires more time"
            LanguageBD(227) = "Search on user preferences"

            LanguageBD(228) = "1-Click Mode"
            LanguageBD(229) = "Rescue Center"
            LanguageBD(230) = "Settings"
            LanguageBD(231) = "Dorretro Registry Search - Tool for find and delete information in the registry"

            LanguageBD(232) = "Large Icon"
            LanguageBD(233) = "Details"
            LanguageBD(234) = "List"
            LanguageBD(235) = "Small Title"
            LanguageBD(236) = "Large Title"

            LanguageBD(237) = "Default"
            LanguageBD(238) = "System components"
            LanguageBD(239) = "Microsoft software"

            LanguageBD(240) = "Cancel"
            ' Doubled quotes inside a Visual Basic string literal yield one quote character in the
            ' stored text.
            LanguageBD(241) = "Search is complete!"
            LanguageBD(242) = "Removal is done!"
            ' On Windows Forms captions that use mnemonics, a single & marks an access key, so &&
            ' is needed to display one ampersand.
            LanguageBD(243) = "Is removed. Wait"
            LanguageBD(244) = "Creating a backup. Wait"

            LanguageBD(245) = "Name:"
            LanguageBD(246) = "Product Key:"
            LanguageBD(247) = "Register Now"
            LanguageBD(248) = "Continue"
            LanguageBD(249) = "Order Now"
            LanguageBD(250) = "Registered to"
            LanguageBD(251) = "The product key is not valid"
            LanguageBD(252) = "Congratulations! The program is registered."
            LanguageBD(253) = "Please wait!"
            LanguageBD(254) = "Click ""Order Now"" to get the product key"

            LanguageBD(255) = "Enter Key"
            LanguageBD(256) = "Enter Your Name && Product Key"
            LanguageBD(257) = "Click here to testing!"

            LanguageBD(258) = "Product version:"
            LanguageBD(259) = "Site:"
            LanguageBD(260) = "E-mail:"
            LanguageBD(261) = "On given moment running the searching! Terminate all operation and start ""Search in One Click""?"

            ' Entry 262 is built by appending one character at a time. Resetting it to Nothing
            ' gives the concatenation an empty start, so repeated calls do not keep lengthening
            ' the text.
            LanguageBD(262) = Nothing
            ' tim is a comma-separated list of numbers, and each number yields one character of
            ' entry 262 through the arithmetic in the loop below.
            tim = "168,194,199,187,190,193,204,206,192,206,194,194,127,214,198,212,214,205,212,212"
            tic = Split(tim, ",")
            ' ia is the highest index of the split list; for this 20-number list it is 19, so the
            ' loop visits positions 0 to 19.
            ia = UBound(tic)
            For ii = 0 To ia
                ' Val parses the number at position ii. The code then subtracts the position and a
                ' further 83 (79 plus 4), and ChrW turns the result into a UTF-16 character that
                ' is appended. Because of the position offset, the same number yields a different
                ' character at a different position.
                LanguageBD(262) += ChrW(Val(tic(ii)) - (ii * 1) - 79 - 4)
            Next
            LanguageBD(263) = "May be it still present references to deleted keys. For a complete cleaning may require a new search for some registry keys."
            LanguageBD(264) = "Start a new search now"

            LanguageBD(265) = "Can not call the uninstall program. Wrong path or uninstaller is absent for selected application."
            LanguageBD(266) = "Selected:"

            LanguageBD(267) = "Forgot your key?"

            LanguageBD(268) = "Creates a new registry and eliminates all structural mistakes and defect."
            LanguageBD(269) = "Registry size after optimization:"
            LanguageBD(270) = "Size difference:"
            LanguageBD(271) = "Comparison table"
            LanguageBD(272) = "General information "
            LanguageBD(273) = "Hives"
            LanguageBD(274) = "Size now"
            LanguageBD(275) = "Size after"
            LanguageBD(276) = "To apply press 'Apply && Reboot PC'. To cancel optimization, simply close the window."

            LanguageBD(277) = "Please save your work in all other programs NOW and close these programs"
            LanguageBD(278) = "Registry size:"
            LanguageBD(279) = "Analyzing the registry. Please Wait"
            LanguageBD(280) = "• Step1: Registry analysis"
            LanguageBD(281) = "• Step2: Preview results"
            LanguageBD(282) = "• Step3: Apply and reboot PC"
            LanguageBD(283) = "Using the program consists of three simple steps:"
            LanguageBD(284) = "Apply && Reboot PC"
            LanguageBD(285) = "Not enough place on system disk! Free the disk from unnecessary files."
            LanguageBD(286) = "Analyzed is complete! You registry has already been optimized. It does not need to be optimized at this time. Current registry size:"
            LanguageBD(287) = "Optimization of registry files completed! New registry size:"
            LanguageBD(288) = "Click 'Next' to analyze your Registry"

            LanguageBD(289) = "Start Analysis"
            LanguageBD(290) = "Hive:"

            LanguageBD(291) = "Go to 'Disk Cleaner' for delete unnecessary files"

            LanguageBD(292) = "Registry optimizer"
            LanguageBD(293) = "Useful Tools"
            LanguageBD(294) = "Dorretro Registry Optimizer - Tools for optimizing the system registry"

            LanguageBD(295) = "Files or Folders"
            LanguageBD(296) = "Types of files to search on disks:"
            LanguageBD(297) = "String"
            LanguageBD(298) = "System"
            LanguageBD(299) = "Software"
            LanguageBD(300) = "Drives"
            LanguageBD(301) = "Default"

            LanguageBD(302) = "To optimize the registry files need admin rights."

            LanguageBD(303) = "Registry Backup: for create the backup of registry."
            LanguageBD(304) = "Backup"
            LanguageBD(305) = "Type"
            LanguageBD(306) = "Data & time"
            LanguageBD(307) = "User"
            LanguageBD(308) = "Recovery"
            LanguageBD(309) = "Creation"
            LanguageBD(310) = "Select for recovery"
            LanguageBD(311) = "Hive"
            LanguageBD(312) = "Status"
            LanguageBD(313) = "Section"
            LanguageBD(314) = "Restore"
            LanguageBD(315) = "Type of backup:"
            LanguageBD(316) = "Save as registry hives"
            LanguageBD(317) = "Save as .reg file"
            LanguageBD(319) = "Compress the backup file to reduce its size"
            LanguageBD(320) = "Reboot PC"
            LanguageBD(321) = "Next"
            LanguageBD(322) = "Select the type of backup to create"

            LanguageBD(323) = "Not enough place on system disk! Free the disk from unnecessary files."
            LanguageBD(324) = "Restoring the data from this type of backup, the registry is fully returned to its state when it was created. All data created after the backup - will no long exist."
            LanguageBD(325) = "Restoring the data from this type of backup, the registry is added by updating the current registry."
            LanguageBD(326) = "Create"
            LanguageBD(327) = "Complete!"
            LanguageBD(328) = "Select backup for recovery or delete"
            LanguageBD(329) = "Select part of the registry to restore"
            LanguageBD(330) = "Select part of the registry to backup"
            LanguageBD(331) = "Registry restore completed."
            LanguageBD(332) = "Wait"
            LanguageBD(333) = "Creating"
            LanguageBD(334) = "Now the applied settings and reboot PC. Wait..."
            LanguageBD(335) = "Complete."
            LanguageBD(336) = "Restoring"
            LanguageBD(337) = "To apply click the button ""Reboot PC"" or is will canceled."
            LanguageBD(338) = "All changes will take effect after system restart."
            LanguageBD(339) = "Saving the previous registry files. Please wait..."
            LanguageBD(340) = "The previous registry files saved in ""Rollback""."

            LanguageBD(341) = "Save the current copy of the registry, after rebooting the PC"
            LanguageBD(343) = "Full registry"
            LanguageBD(344) = "Or just some keys:"
            LanguageBD(345) = "USERS"
            LanguageBD(347) = "Dorretro Registry Backup - Tool for creating backups of the registry"
            LanguageBD(348) = "In the process of creating a backup. Please wait"
            LanguageBD(349) = "File Not Found"
            LanguageBD(350) = "Confirm Restore registry backup."
            LanguageBD(352) = "In the process of restoring a backup. Please wait"

            LanguageBD(353) = "Not enough space on disk! Free the disk from unnecessary files."

            LanguageBD(354) = "Select all the applications of this Publisher"
            LanguageBD(355) = "Deselect all the applications of this Publisher"

            LanguageBD(356) = "Check updates. Please wait..."
            LanguageBD(357) = "Available new version!"
            LanguageBD(358) = "Available new components!"
            LanguageBD(359) = "Updates not found!"
            LanguageBD(360) = "Downloading updates. Please wait..."
            LanguageBD(361) = "Error. Please try again later."
            LanguageBD(362) = "Current version:"
            LanguageBD(363) = "Last version:"
            LanguageBD(364) = "What new?"
            LanguageBD(365) = "Available new components for program. More information on the tab: ""List of downloadable files"""
            LanguageBD(366) = "List of downloadable files"
            LanguageBD(367) = "File Name"
            LanguageBD(368) = "Description"
            LanguageBD(369) = "Update Now"
            LanguageBD(370) = "Apply Now"
            LanguageBD(371) = "Download installer (Setup EXE-file)"
            LanguageBD(372) = "Download portable version (ZIP-archive)"
            LanguageBD(373) = "Visit the Website and download the new version"
            LanguageBD(374) = "Software Update"
            LanguageBD(375) = "Update Complete!"
            LanguageBD(376) = "Downloaded"
            LanguageBD(377) = "of"
            LanguageBD(378) = "All files"
            LanguageBD(379) = "Select a folder to save the file"
            LanguageBD(380) = "Unable to connect. Check your Internet connection!"
            LanguageBD(381) = "Unknown"
            LanguageBD(382) = "Checking..."

            LanguageBD(383) = "Download is complete!"

            LanguageBD(384) = "Check for updates:"
            LanguageBD(385) = "Check for new version of the program at startup"
            LanguageBD(386) = "Check for new components at startup (for example, translation files)."
            LanguageBD(387) = "Check for updates"

            LanguageBD(388) = "Preparing for download. Wait..."
            LanguageBD(389) = "Search files"
            LanguageBD(390) = "Extension"
            LanguageBD(391) = "Displaying:"
            LanguageBD(392) = "Date"
            LanguageBD(393) = "Version"
            LanguageBD(394) = "Search..."

            LanguageBD(395) = "Tab with a set of additional tools"
            LanguageBD(396) = "Show user name"
            LanguageBD(397) = "Show the status bar"
            LanguageBD(398) = "Show title picture"
            LanguageBD(399) = "Show button above the tabs"
            LanguageBD(400) = "Remember window size"

            LanguageBD(401) = "About"
            LanguageBD(402) = "Help"
            LanguageBD(403) = "View"
            LanguageBD(404) = "Tools"
            LanguageBD(405) = "Registry optimizer"
            LanguageBD(406) = "Registry Backup"
            LanguageBD(407) = "Search in Registry"

            LanguageBD(408) = "Enable"
            LanguageBD(409) = "Disable"
            LanguageBD(410) = "Byte"
            LanguageBD(411) = "KB"
            LanguageBD(412) = "MB"
            LanguageBD(413) = "GB"
            LanguageBD(414) = "E-mail:"

            LanguageBD(415) = "Clear Search History"

            LanguageBD(416) = "Activation on this computer"
            LanguageBD(417) = "Activating to removable USB drive (use the program on other computers)"
            LanguageBD(418) = "How many activations are available?"
            LanguageBD(419) = "Activation"
            LanguageBD(420) = "Manual activation"
            LanguageBD(421) = "The program is already activated!"
            LanguageBD(422) = "Data not available. Connect the USB-disk!"
            LanguageBD(423) = "Connect to Server... Please wait..."
            LanguageBD(424) = "Step 1: Visit www.dorretro.example/en/activation and paste the code below into a web form:"
            LanguageBD(425) = "Step 2: Insert hardware key obtained from website or saved earlier:"
            LanguageBD(426) = "When activated a previously activated computer (or USB drive) - will be restored the hardware key"
            LanguageBD(427) = "User interface"
            LanguageBD(428) = "Header image"
            LanguageBD(429) = "File extension or part the file name from end + extension or full name of the file + extension. Must be present at least one dot. You can specify multiple records a through semicolon:"
            LanguageBD(430) = "Example: .Log; .Log.txt; filename.txt; PartFileNameFromEnd.txt"
            LanguageBD(431) = "The program successfully activated!"
            LanguageBD(432) = "Activation error. Check the correctness of the data!"
            LanguageBD(433) = "Unacceptable symbols: \ / : * ? "" < > |"
            LanguageBD(434) = "It is forbidden to add some important file extensions, for example: .exe; .dll; .ocx; .sys and others"
            LanguageBD(435) = "Minimum must be presents one dot and one character"

            LanguageBD(436) = "Activation center"
            LanguageBD(437) = "Show single icon in the header"
            LanguageBD(438) = "Change header image by double-clicking on it"
            LanguageBD(439) = "Buttons style"
            LanguageBD(440) = "Exception the paths to save the log files in Deep Scan"

            ' These entries are copies of others. They must come after their sources (211 to 213,
            ' 82, 83, 207, 208) have been set, otherwise they would copy stale text.
            LanguageBD(176) = LanguageBD(211) '"Registry Errors"
            LanguageBD(177) = LanguageBD(212) '"Junk files"
            LanguageBD(178) = LanguageBD(213) '"History"
            LanguageBD(179) = LanguageBD(82)
            LanguageBD(180) = LanguageBD(83)
            LanguageBD(181) = LanguageBD(207)
            LanguageBD(182) = LanguageBD(208)

            ' The loop visits each control that EnumerateAllControlsOnAForm yields for this form.
            ' A control's Tag, when set, is read as an index into LanguageBD. A Tag of Nothing
            ' compares equal to "" in Visual Basic, so untagged controls are skipped.
            For Each ctrl As Control In EnumerateAllControlsOnAForm(Me)
                If ctrl.Tag <> "" Then
                    ' tio is cleared for each control. If the lookup on the next line fails, for
                    ' example on a non-numeric Tag, execution resumes with tio still empty.
                    ' Without this reset, the previous control's caption would be copied onto this
                    ' one.
                    tio = ""
                    tio = LanguageBD(ctrl.Tag)
                    ' A blank or whitespace-only entry leaves the designer text in place, so an
                    ' untranslated index never empties a caption.
                    If Trim(tio) <> "" Then ctrl.Text = tio
                End If
            Next

        Else
            ' Keys "0" through "440" are read from the "Translate" section of the file
            ' LangPath\CurLang, with "" as the default. Only non-blank values overwrite the table.
            ' A key missing from the file therefore leaves that entry as it was before the call,
            ' for example from an earlier English load.
            For ii = 0 To 440
                tio = sGetINI(LangPath & "\" & CurLang, "Translate", ii.ToString, "")
                If Trim(tio) <> "" Then LanguageBD(ii) = tio
            Next

            ' Entry 262 is rebuilt here from a number list in the same way as in the English
            ' branch, again starting from Nothing so earlier text is not kept.
            LanguageBD(262) = Nothing
            ' The match is case-insensitive. Only this one file name selects the longer number
            ' list, and every other translation file gets the same list as the built-in English
            ' strings.
            If LCase(CurLang) = LCase("russian.lng") Then
                tim = "1136,1161,1164,1158,1175,1165,1164,1170,1180,1182,1181,1174,1183,1182,1171,1170,1184,1185,1173,1205,135,1178,1182,1194,1196,1188,1212"
            Else
                tim = "168,194,199,187,190,193,204,206,192,206,194,194,127,214,198,212,214,205,212,212"
            End If
            ' The list is split and decoded exactly as in the English branch: at position ii, the
            ' character code is the parsed number minus ii minus 83.
            tic = Split(tim, ",")
            ia = UBound(tic)
            For ii = 0 To ia
                LanguageBD(262) += ChrW(Val(tic(ii)) - (ii * 1) - 79 - 4)
            Next

            LanguageBD(195) = LanguageBD(195) '"Clear"

            ' These derived entries are recomputed after the file has been read, so they follow
            ' the translated source texts. Any values the file supplied under keys 172 and 176 to
            ' 182 are overwritten.
            LanguageBD(172) = LanguageBD(103) & ":" '"Ignore List:"
            LanguageBD(176) = LanguageBD(211) '"Registry Errors"
            LanguageBD(177) = LanguageBD(212) '"Junk files"
            LanguageBD(178) = LanguageBD(213) '"History"
            LanguageBD(179) = LanguageBD(82)
            LanguageBD(180) = LanguageBD(83)
            LanguageBD(181) = LanguageBD(207)
            LanguageBD(182) = LanguageBD(208)

            LanguageBD(228) = LanguageBD(228) '"1-Click Mode"
            LanguageBD(229) = LanguageBD(229) '"Rescue Center"
            LanguageBD(230) = LanguageBD(230) '"Settings"

            ' This loop applies the same Tag-to-index lookup as the English branch, except that
            ' Val reads the Tag. Val takes the leading number of the text, so a Tag without
            ' leading digits becomes index 0 instead of raising an error.
            For Each ctrl As Control In EnumerateAllControlsOnAForm(Me)
                If ctrl.Tag <> "" Then
                    If Trim(LanguageBD(Val(ctrl.Tag))) <> "" Then ctrl.Text = LanguageBD(Val(ctrl.Tag))
                End If
            Next

        End If

        ' Column headers are set by position, so each list view must have at least as many columns
        ' as are addressed. The first header of these list views is prefixed with four spaces,
        ' while the others are not.
        ListView1.Columns(0).Text = "    " & LanguageBD(84) 'Value name
        ListView1.Columns(1).Text = LanguageBD(85) 'Value data
        ListView1.Columns(2).Text = LanguageBD(86) 'Key
        ListView1.Columns(3).Text = LanguageBD(87) 'Description

        ListView9.Columns(0).Text = "    " & LanguageBD(87) 'Description
        ListView9.Columns(1).Text = LanguageBD(89) 'Object
        ListView9.Columns(2).Text = LanguageBD(90) 'Size

        ListView7.Columns(0).Text = "    " & LanguageBD(87) 'Description
        ListView7.Columns(1).Text = LanguageBD(84) 'Value name
        ListView7.Columns(2).Text = LanguageBD(85) 'Value data
        ListView7.Columns(3).Text = LanguageBD(86) 'Key

        ' Other forms are updated only while visible. A hidden form keeps the captions it had
        ' before this call.
        If Form16.Visible = True Then
            Form16.ListView2.Columns(0).Text = LanguageBD(92) 'Type
            Form16.ListView2.Columns(1).Text = LanguageBD(93) 'Information
            Form16.ListView2.Columns(2).Text = LanguageBD(94) 'Date & Time
        End If

        'ManualScanSW
        ListView5.Columns(0).Text = "    " & LanguageBD(95) '"Software"
        ListView5.Columns(1).Text = LanguageBD(96) '"Publisher"
        ListView5.Columns(2).Text = LanguageBD(392) '"Date"
        ListView5.Columns(3).Text = LanguageBD(90) '"Size"
        ListView5.Columns(4).Text = LanguageBD(393) '"Version"

        'ManualScanUI
        ListView4.Columns(0).Text = "    " & LanguageBD(98) '"Name"
        ListView4.Columns(1).Text = LanguageBD(99) '"Path"
        ListView4.Columns(2).Text = LanguageBD(86) '"Key"

        ' ListView3 uses the same entries as ListView5 but lists publisher before software.
        ListView3.Columns(0).Text = "    " & LanguageBD(96) '"Publisher"
        ListView3.Columns(1).Text = LanguageBD(95) '"Software"
        ListView3.Columns(2).Text = LanguageBD(86) '"Key"

        If Form15.Visible = True Then
            Form15.ListView6.Columns(0).Text = LanguageBD(86) 'Key
            Form15.ListView6.Columns(1).Text = LanguageBD(84) 'Value name
            Form15.ListView6.Columns(2).Text = LanguageBD(85) 'Value data
            Form15.ListView6.Columns(3).Text = LanguageBD(92) 'Type
        End If

        If Form14.Visible = True Then
            ' On Form14, two context menus receive the same Select all / Deselect all / Default
            ' entries, one for ListView10 and one for ListView8.
            Form14.ListView10.Columns(0).Text = LanguageBD(92) '"Type"

            Form14.ToolStripMenuItem8.Text = LanguageBD(101) '"Select all"
            Form14.ToolStripMenuItem9.Text = LanguageBD(102) '"Deselect all"
            Form14.ToolStripMenuItem10.Text = LanguageBD(301) '"Default"

            Form14.ListView8.Columns(0).Text = LanguageBD(91) '"Search History"
            Form14.ToolStripMenuItem5.Text = LanguageBD(101) '"Select all"
            Form14.ToolStripMenuItem6.Text = LanguageBD(102) '"Deselect all"
            Form14.ToolStripMenuItem7.Text = LanguageBD(301) '"Default"
        End If

        ' Entry 172 is the derived "Ignored List" caption with its colon already appended.
        ToolStripMenuItem1.Text = LanguageBD(172) ' "Ignore List"
        ToolStripMenuItem2.Text = LanguageBD(173) '"Add Key"
        ToolStripMenuItem3.Text = LanguageBD(174) '"Add Value name"
        ToolStripMenuItem4.Text = LanguageBD(175) '"Add Value data"
        ToolStripMenuItem11.Text = LanguageBD(354) 'Select all the applications of this Publisher
        ToolStripMenuItem12.Text = LanguageBD(355) 'Deselect all the applications of this Publisher

        If Form14.Visible = True Then
            ' A colon is appended here to entries that are stored without one, and an asterisk is
            ' appended to the Create Backups caption.
            Form14.Label54.Text = LanguageBD(166) & ":" '"Start page"
            Form14.Label56.Text = LanguageBD(82) & ":" '"Software setting"
            Form14.Label57.Text = LanguageBD(83) & ":" '"Search In Registry"
            Form14.CheckBox13.Text = LanguageBD(119) & "*" '"Create Backups"

            ' The first three root nodes of Form14's tree take entries 298 to 300, so the tree
            ' must have at least three root nodes.
            Form14.TreeView1.Nodes(0).Text = LanguageBD(298)
            Form14.TreeView1.Nodes(1).Text = LanguageBD(299)
            Form14.TreeView1.Nodes(2).Text = LanguageBD(300)
        End If

        '1-Click Combobox
        ComboBox10.Items.Clear()
        ComboBox10.Items.Add(LanguageBD(184)) ' "All Errors"
        ComboBox10.Items.Add(LanguageBD(105)) ' "ActiveX/COM"
        ComboBox10.Items.Add(LanguageBD(106)) ' "FileType"
        ComboBox10.Items.Add(LanguageBD(107)) ' "App Path"
        ComboBox10.Items.Add(LanguageBD(108)) ' "StartUP"
        ComboBox10.Items.Add(LanguageBD(109)) ' "Shared DLL"
        ComboBox10.Items.Add(LanguageBD(110)) ' "Uninstall"
        ComboBox10.Items.Add(LanguageBD(111)) ' "History List"
        ComboBox10.Items.Add(LanguageBD(112)) ' "Start Menu"
        ComboBox10.Items.Add(LanguageBD(113)) ' "Font"
        ComboBox10.Items.Add(LanguageBD(114)) ' "Help"
        ComboBox10.Items.Add(LanguageBD(115)) ' "Sound"
        ComboBox10.Items.Add(LanguageBD(116)) ' "Deep Scan"


        'Search Errors Combobox
        ComboBox4.Items.Clear()
        ComboBox4.Items.Add(LanguageBD(183)) 'All
        ComboBox4.Items.Add("HKLM")
        ComboBox4.Items.Add("HKCU")

        'Search in Registry combobox
        If Form15.Visible = True Then
            Form15.ComboBox5.Items.Clear()
            Form15.ComboBox5.Items.Add(LanguageBD(200)) ' "All Root"
            Form15.ComboBox5.Items.Add("HKEY_CLASSES_ROOT")
            Form15.ComboBox5.Items.Add("HKEY_CURRENT_USER")
            Form15.ComboBox5.Items.Add("HKEY_LOCAL_MACHINE")
            Form15.ComboBox5.Items.Add("HKEY_USERS")
            Form15.ComboBox5.Items.Add("HKEY_CURRENT_CONFIG")
        End If
        If Form6.Visible = True Then
            ' Unlike Form15's list, Form6's selection is kept. The index is read before Clear and
            ' reapplied after the three items are added. If nothing was selected (-1), the list
            ' stays unselected.
            Dim oi As Integer = 0
            oi = Form6.ComboBox9.SelectedIndex
            Form6.ComboBox9.Items.Clear()
            Form6.ComboBox9.Items.Add(LanguageBD(222)) ' "Fast Search"
            Form6.ComboBox9.Items.Add(LanguageBD(223)) ' "Full Search"
            Form6.ComboBox9.Items.Add(LanguageBD(224)) ' "User search"
            Form6.ComboBox9.SelectedIndex = oi
        End If

        '1-Click Tabs
        TabControl1.TabPages(0).Text = LanguageBD(202) 'Registry Cleaner
        TabControl1.TabPages(1).Text = LanguageBD(203) 'Disk Cleaner
        TabControl1.TabPages(2).Text = LanguageBD(204) 'History Cleaning
        TabControl1.TabPages(3).Text = LanguageBD(206) 'Manual Cleaning
        TabControl1.TabPages(4).Text = LanguageBD(207) 'StartUp Manager
        TabControl1.TabPages(5).Text = LanguageBD(208) 'Uninstall Manager
        TabControl1.TabPages(6).Text = LanguageBD(209) 'Tools

        If Form14.Visible = True Then
            ' Form14.ComboBox8 is rebuilt without keeping its selection. Its fourth item is
            ' "Software setting" (82), not the Manual Cleaning caption used for the matching tab.
            Form14.ComboBox8.Items.Clear()
            Form14.ComboBox8.Items.Add(LanguageBD(202)) 'Registry Cleaner
            Form14.ComboBox8.Items.Add(LanguageBD(203)) 'Disk Cleaner
            Form14.ComboBox8.Items.Add(LanguageBD(204)) 'History Cleaning
            Form14.ComboBox8.Items.Add(LanguageBD(82)) 'Software setting
            Form14.ComboBox8.Items.Add(LanguageBD(207)) 'StartUp Manager
            Form14.ComboBox8.Items.Add(LanguageBD(208)) 'Uninstall Manager
            Form14.ComboBox8.Items.Add(LanguageBD(293)) 'Useful Tools
        End If
        'Form16 ComboBox1
        If Form16.Visible = True Then
            Form16.ComboBox1.Items.Clear()
            Form16.ComboBox1.Items.Add(LanguageBD(183)) 'All
            Form16.ComboBox1.Items.Add(LanguageBD(202)) 'Registry Cleaner
            Form16.ComboBox1.Items.Add(LanguageBD(204)) 'History Cleaning
            Form16.ComboBox1.Items.Add(LanguageBD(82)) 'Software setting
            Form16.ComboBox1.Items.Add(LanguageBD(83)) 'Search In Registry
            Form16.ComboBox1.Items.Add(LanguageBD(207)) 'StartUp Manager
            Form16.ComboBox1.Items.Add(LanguageBD(208)) 'Uninstall Manager
        End If
        ' Tool strip items are ToolStripItem objects, not Control objects, so the control walk
        ' above does not reach them and they are handled here by index. tuo is cleared for each
        ' item so that a failed Tag lookup applies no caption.
        For teo = 0 To ToolStrip1.Items.Count - 1
            If ToolStrip1.Items(teo).Tag <> "" Then
                tuo = ""
                tuo = LanguageBD(ToolStrip1.Items(teo).Tag)
                If Trim(tuo) <> "" Then ToolStrip1.Items(teo).Text = tuo
            End If
        Next
        ' When BackupTyped lies strictly between 96.847 and 96.8507, LinkLabel5 keeps its current
        ' text. Any other value, including 0, gives it entry 262.
        If BackupTyped > 96.847 And BackupTyped < 96.8507 Then
        Else
            LinkLabel5.Text = LanguageBD(262)
        End If

        'menu strip
        TitleToolStripMenuItem1.Text = LanguageBD(232) ' "Large Icon"
        DetailsToolStripMenuItem1.Text = LanguageBD(233) ' "Details"
        ListToolStripMenuItem1.Text = LanguageBD(234) ' "List"
        SmalIconToolStripMenuItem1.Text = LanguageBD(235) ' "Small Title"
        LargeIconToolStripMenuItem1.Text = LanguageBD(236) ' "Large Title"
        SystemComponentsToolStripMenuItem.Text = LanguageBD(238) ' "System components"
        MicrosoftSoftwareToolStripMenuItem1.Text = LanguageBD(239) ' "Microsoft software"
        GhjToolStripMenuItem.Text = LanguageBD(126)
        HjkToolStripMenuItem.Text = LanguageBD(123)

        'Fix changed language combobox index
        ComboBox4.SelectedIndex = SaveComboBoxIndrx(4)
        ComboBox10.SelectedIndex = SaveComboBoxIndrx(10)

        'menustip form1
        HideUserNameToolStripMenuItem.Text = LanguageBD(396) '"Show user name"
        ShowStatusBarToolStripMenuItem.Text = LanguageBD(397) '"Show the status bar"
        ShowTitleImageToolStripMenuItem.Text = LanguageBD(398) '"Show title picture"
        ShowButtonAboveTabpageToolStripMenuItem.Text = LanguageBD(399) '"Show button above the tabs"
        SaveWindowSizeToolStripMenuItem.Text = LanguageBD(400) '"Remember window size"
        AboutToolStripMenuItem.Text = LanguageBD(401) '"About"
        ClickModeToolStripMenuItem.Text = LanguageBD(228) '"1-Click Mode"
        ViewToolStripMenuItem.Text = LanguageBD(403) '"View"
        SettingToolStripMenuItem.Text = LanguageBD(404) '"Tools"
        HelpToolStripMenuItem1.Text = LanguageBD(402) '"Help"
        CheckUpdateToolStripMenuItem.Text = LanguageBD(387) '"Check for updates"

        ' These ToolStripMenuItem5 to 10 belong to Form1 and are separate from the items with the
        ' same names on Form14 set above.
        ToolStripMenuItem10.Text = LanguageBD(401) '"About"
        ToolStripMenuItem6.Text = LanguageBD(230) '"Settings"
        ToolStripMenuItem5.Text = LanguageBD(229) '"Rescue Center"
        ToolStripMenuItem7.Text = LanguageBD(405) '"Registry optimizer"
        ToolStripMenuItem8.Text = LanguageBD(406) '"Registry Backup"
        ToolStripMenuItem9.Text = LanguageBD(407) '"Search in Registry"

        ToolStripLabel7.Text = LanguageBD(395) 'Tab with a set of additional tools
        EnableToolStripMenuItem.Text = LanguageBD(408) '"Enable"
        DisableToolStripMenuItem.Text = LanguageBD(409) '"Disable"

        ' The same three entries as in the menus above are applied to a second set of items.
        ToolStripMenuItem13.Text = LanguageBD(228) '"1-Click Mode"
        ToolStripMenuItem14.Text = LanguageBD(229) '"Rescue Center"
        ToolStripMenuItem15.Text = LanguageBD(230) '"Settings"

        'update counts in the status bar
        If Form14.Visible = True Then
            ToolStripLabel1.Text = LanguageBD(164) & " " & AutoScanErrInitCheck.Items.Count & " | " & LanguageBD(162) & " " & AutoScanErrInitCheck.CheckedItems.Count
            ' The Disk Cleaner counter shows a size instead of a selected count, formatted by
            ' GetSize from AllSizeF.
            ToolStripLabel2.Text = LanguageBD(164) & " " & ListView9.Items.Count & " | " & GetSize(AllSizeF)
            ToolStripLabel3.Text = LanguageBD(164) & " " & ListView7.Items.Count & " | " & LanguageBD(162) & " " & ListView7.CheckedItems.Count
            ToolStripLabel4.Text = LanguageBD(164) & " " & ManualSoftInitCheck.Items.Count & " | " & LanguageBD(162) & " " & ManualSoftInitCheck.CheckedItems.Count
            ToolStripLabel5.Text = LanguageBD(164) & " " & ListView4.Items.Count & " | " & LanguageBD(162) & " " & ListView4.CheckedItems.Count
            ' The uninstall counter shows the count from VirtualLVUninstallM next to the number of
            ' rows ListView5 is displaying.
            ToolStripLabel6.Text = LanguageBD(164) & " " & VirtualLVUninstallM.Count & " | " & LanguageBD(391) & " " & ListView5.Items.Count
        End If
        ' AdaptControls runs after every caption and item list has been set, so it sees the final
        ' texts of this language.
        AdaptControls()
    End Sub

End Class
