Option Strict Off
Option Explicit On

Public Class Registrar

    'LicenseType
    'L=Lease
    'F=Full
    'D=Demo

    '*********************************************************************************
    '*  A registration or lease key has the following format:
    '*
    '*  A B C D E F G H I J K L M N O
    '*
    '*  Register Key:
    '*
    '*   A: F for fully registered
    '*      L for Lease started at successful registration.
    '*      T for tampering discovered. User is locked down until tamper removal key is entered.
    '*      D for demo version.
    '*
    '*   B: N/A
    '*   C: Base letter mapping will use 2's gothrough page.
    '*   D: 1st char of date registration key is created
    '*   E: N/A
    '*   F: 2nd char of date registration key is created
    '*      Must have leading zero ie 05.
    '*   G: 1st and 2nd digit of random year.
    '*   H: 1st digit of random month.
    '*   I: 1st digit of random date
    '*   J: Preflight sum of random digits BC CD FG HI IJ
    '*
    '*      Note for 10 digit keys we lose F H
    '*
    '*   K: Sum of odd positions weighted differently depending on the type of key.
    '*
    '*   L: N/A
    '*
    '*   M: 2nd date of registration key is created
    '*
    '*   N: N/A
    '*   O: N/A
    '
    '*********************************************************************************

    'Constants
    Private Const TRIAL_LENGTH As Integer = 30
    Private Const LEASE_LENGTH As Integer = 180

    'Constructor of Registrar class
    'Note if some of the roots are missing it will end up in a failed state.
    Public Sub New()
        Dim sInstallDate As String
        sInstallDate = getInstallDate()

        If Trim(sInstallDate).Equals("") Then
            storeInstallDate()
            sInstallDate = Format(Date.Now, "g")
        End If

    End Sub

    Public Sub resetTrial()

        storeInstallDate()

    End Sub

    Private Function checkAllTamperTrips(ByVal pKey As String) As Boolean

        Dim bReturn As Boolean = isTampered() 'Check if already tampered.
        Dim lDaysLeft As Integer 'Days left on a lease
        Dim dFirstDate As Date 'First Check Date
        Dim dSecondDate As Date 'Second Check date

        If Not bReturn Then
            '********************
            '*  TAMPER CHECK 1
            '*  Now check for lease expiration.
            lDaysLeft = CType(getLeaseDaysLeft(pKey), Integer)

            'If the lease length is greater than the lease length set alert off
            If lDaysLeft > LEASE_LENGTH Then
                bReturn = True
                triggerTamper() 'trigger tamper.
            Else 'If not then do not auto trigger on check because a bad key could be the culprit.


                '********************
                '*  TAMPER CHECK 2
                '*  If the current date is less than the stored timestamp tamper.
                '*  Must use a double date check due to the ability to edit the registry.
                dFirstDate = Date.Parse(getLastUsedTimeStamp())
                dSecondDate = Date.Parse(getLastUsedDoubleCheck())

                If DateDiff(DateInterval.Day, dFirstDate, dSecondDate) <> 0 Then
                    bReturn = True
                    triggerTamper()
                Else

                    '********************
                    '*  TAMPER CHECK 3
                    '*  If the last timestamp is more than 1 day in the future

                    If DateDiff(DateInterval.Day, Date.Now, dSecondDate) > 1 Then
                        bReturn = True
                        triggerTamper()
                    End If
                End If
            End If
        End If

        'Reset the database timestamp
        If Not bReturn Then doLastUsedTimeStamp()

        Return bReturn
    End Function

    Public Function performLockdownRemoval(ByVal pKey) As Boolean
        Dim bReturn As Boolean

        If validateTamperKey(CType(pKey, String)) Then
            bReturn = True

            resetTamper()

            doLastUsedTimeStamp()
        Else
            bReturn = False
        End If

        Return bReturn
    End Function

    Public Function isLeased() As Boolean
        Dim bReturn As Boolean = False
        Dim sKey As String = getKey()

        If validateLeaseKey(sKey) Then
            If Not checkAllTamperTrips(sKey) Then
                bReturn = True
            End If
        End If

        'Now we know if it is leased or not check to see if it has expired.
        If bReturn Then
            If getLeaseDaysLeft(sKey) <= 0 Then
                bReturn = False
            End If
        End If

        Return bReturn
    End Function

    Public Function getLeaseDaysLeft(Optional ByVal pKey As String = "") As Long
        Dim lReturn As Long
        Dim dLeaseDate As Date
        Dim dPresentDate As Date = Date.Now 'Today's date

        If pKey = "" Then
            pKey = getKey()
        End If

        dLeaseDate = getLeaseDate(pKey)

        lReturn = LEASE_LENGTH - DateDiff(DateInterval.Day, dLeaseDate, dPresentDate)

        Return lReturn
    End Function

    Public Function getLeaseDate(ByVal pKey As String) As Date
        Dim dReturn As Date = Nothing

        Dim sNewKey As String = reverseAlphaMap(pKey)
        Dim d As New Date(Integer.Parse("20" & Mid(sNewKey, 6, 2)), Integer.Parse(Mid(sNewKey, 11, 2)), Integer.Parse(Mid(sNewKey, 14, 2)))
        dReturn = d

        Return dReturn
    End Function

    Public Function getTamperRemovalDate(ByVal pKey As String) As Date
        Dim dReturn As Date = Nothing

        Dim sNewKey As String = reverseAlphaMap(pKey)
        Dim d As New Date(Integer.Parse("20" & Mid(sNewKey, 6, 2)), Integer.Parse(Mid(sNewKey, 11, 2)), Integer.Parse(Mid(sNewKey, 14, 2)))
        dReturn = d

        Return dReturn
    End Function

    Public Function isFullyRegistered() As Boolean
        Dim bReturn As Boolean = False
        Dim sKey As String = getKey()

        If validateFullKey(sKey) Then
            doLastUsedTimeStamp()

            If UCase(Mid(sKey, 1, 1)).Equals("F") Then
                bReturn = True
            End If
        End If

        Return bReturn
    End Function

    Public Function getTrialDaysRemaining() As Short
        Dim sInstallDate As String = getInstallDate()
        Dim dInstallDate As Date = CDate(sInstallDate)

        getTrialDaysRemaining = CType(Registrar.TRIAL_LENGTH - DateDiff(DateInterval.Day, dInstallDate, Date.Now), Short)

        If getTrialDaysRemaining > Registrar.TRIAL_LENGTH Then
            getTrialDaysRemaining = CType(Registrar.TRIAL_LENGTH, Short)
        End If

    End Function

    Public Function performRegistration(ByVal pKey As String) As Boolean
        Dim bReturn As Boolean = False

        If validateFullKey(pKey) OrElse validateLeaseKey(pKey) Then
            bReturn = True
            storeKey(pKey)
        End If

        Return bReturn
    End Function

    Private Sub storeKey(ByVal pKey As String)
        If Not UtilityFunctions.writeRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SolleTra\Tournament\", "RegKey", pKey) Then
            MsgBox("Problem accessing system registry. Please contact your system administrator.")
        End If
    End Sub

    Private Function getKey() As String
        Dim sReturn As String

        sReturn = UtilityFunctions.readRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SolleTra\Tournament\", "RegKey")

        If Not sReturn Is Nothing Then sReturn = sReturn.Trim()

        Return sReturn
    End Function

    Private Sub storeInstallDate()
        If Not UtilityFunctions.writeRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SolleTra\Tournament\", "InstalledOn", Format(Date.Now, "g")) Then
            MsgBox("Problem accessing system registry. Please contact your system administrator.")
        End If
    End Sub

    Private Function getInstallDate() As String
        Dim sReturn As String

        '*************************************************************************
        '*  The extraneous initial read tries to catch a bug where the
        '*  read fails because of a loss of connectivity to the registry.  The second
        '*  read seems to correct the issue.
        UtilityFunctions.readRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SolleTra\Tournament\", "InstalledOn")

        sReturn = UtilityFunctions.readRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SolleTra\Tournament\", "InstalledOn")

        Return sReturn
    End Function

    Private Sub triggerTamper()
        UtilityFunctions.writeRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\Configsch\directories\", "t_tamper", 1)
    End Sub

    Public Sub resetTamper()
        UtilityFunctions.writeRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\Configsch\directories\", "t_tamper", 0)

        doLastUsedTimeStamp()
    End Sub

    Public Function isTampered() As Boolean
        Dim bReturn As Boolean = False

        If UtilityFunctions.readRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\Configsch\directories\", "t_tamper") = "1" Then
            bReturn = True
        End If

        Return bReturn
    End Function

    Public Sub doLastUsedTimeStamp()
        Dim dDate As Date = Date.Now

        If Not UtilityFunctions.writeRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SolleTra\Tournament\", "LastUsed", Format(dDate, "g")) Then
            MsgBox("Problem accessing system registry. Please contact your system administrator.")
        End If

        If Not UtilityFunctions.writeRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\Configsch\directories\", "t_recent", Format(dDate, "g")) Then
            MsgBox("Problem accessing system registry. Please contact your system administrator.")
        End If

    End Sub

    Public Function getLastUsedTimeStamp() As String
        Dim sReturn As String
        sReturn = UtilityFunctions.readRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\SolleTra\Tournament\", "LastUsed")

        If sReturn = Nothing Then
            sReturn = Format(Date.Now, "g")
        End If

        Return sReturn
    End Function

    Public Function getLastUsedDoubleCheck() As String
        Dim sReturn As String
        sReturn = UtilityFunctions.readRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\Configsch\directories\", "t_recent")

        If sReturn = Nothing Then
            sReturn = getLastUsedTimeStamp()
        End If

        Return sReturn
    End Function

    Public Function doLockdownMessage() As Boolean
        Dim bReturn As Boolean

        Dim iLockDown As New LockDown()

        iLockDown.ShowDialog(AppController.getMom())

        bReturn = Not isTampered()

        Return bReturn
    End Function

    Public Function doRestrictedMessage() As Boolean
        Dim bReturn As Boolean

        Dim sMsg As String = "You must first purchase a registration key before I can perform the requested action." & vbCrLf & _
                             "Would you like to register now?"
        Dim msgReturn As MsgBoxResult = MsgBox(sMsg, MsgBoxStyle.YesNo, "Unregistered Version")

        If msgReturn = MsgBoxResult.Yes Then
            bReturn = True
        Else
            bReturn = False
        End If

        Return bReturn
    End Function


    Private Function validateFullKey(ByVal pKey As String) As Boolean
        Dim bReturn As Boolean = False

        'general Check
        If Not pKey Is Nothing AndAlso pKey.Length > 0 Then
            If UCase(Mid(pKey, 1, 1)).Equals("F") AndAlso pKey.Length = 13 Then
                If checkFullSum(Mid(pKey, 2)) Then
                    bReturn = True
                End If
            End If
        End If

        Return bReturn
    End Function

    Private Function validateLeaseKey(ByVal pKey As String) As Boolean
        Dim bReturn As Boolean = False

        'general Check
        If Not pKey Is Nothing AndAlso pKey.Length > 0 Then
            If UCase(Mid(pKey, 1, 1)).Equals("L") AndAlso pKey.Length = 15 Then
                If checkLeaseSum(Mid(pKey, 2)) Then
                    bReturn = True
                End If
            End If
        End If

        Return bReturn
    End Function

    Private Function validateTamperKey(ByVal pKey As String) As Boolean
        Dim bReturn As Boolean = False

        'general Check
        If Not pKey Is Nothing AndAlso pKey.Length > 0 Then
            If UCase(Mid(pKey, 1, 1)).Equals("T") AndAlso pKey.Length = 15 Then
                If checkTamperSum(Mid(pKey, 2)) Then

                    '***********************************************
                    'Now check the actual date.
                    Dim dKeyDate As Date = getTamperRemovalDate(pKey)
                    Dim dPresentDate As Date = Date.Now
                    Dim lTolerance As Long = DateDiff(DateInterval.Day, dPresentDate, dKeyDate)

                    If Math.Abs(lTolerance) <= 2 Then
                        bReturn = True
                    End If

                End If
            End If
        End If

        Return bReturn
    End Function


    Private Function checkTamperSum(ByVal pKey As String) As Boolean
        Dim bReturn As Boolean
        Dim iPos As Short
        Dim iSum As Short
        Dim sOddString As String
        Dim sDigits As String

        '****************************************
        'Reverse the Alphabet Mapping to get the Number value!
        Dim sNewKey As String = reverseAlphaMap(pKey)

        '********************************************
        '*  All Tamper Keys have 10 digits. Extract the 5 sets of two digits.
        '*  Ignore the Month on the final digits to allow a 2 month window.
        sOddString = Mid(sNewKey, 3, 2) 'BC
        sOddString = sOddString & Mid(sNewKey, 7, 2) 'FG
        sOddString = sOddString & Mid(sNewKey, 5, 2) 'DE
        sOddString = sOddString & Mid(sNewKey, 10, 2) 'IJ
        sOddString = sOddString & Mid(sNewKey, 13, 2) 'M #N

        '*  The Odd Digits should be G L
        sDigits = Mid(sNewKey, 9, 1) 'G
        sDigits = sDigits & Mid(sNewKey, 12, 1) 'L

        For iPos = 1 To 10
            iSum += Int(Mid(sOddString, iPos, 1))
        Next

        If Int(CType(sDigits, String)) = Int((iSum / 2) + 7) Then
            bReturn = True
        End If

        Return bReturn
    End Function

    Private Function checkLeaseSum(ByVal pKey As String) As Boolean
        Dim bReturn As Boolean
        Dim iPos As Short
        Dim iSum As Short
        Dim sOddString As String
        Dim sDigits As String

        '****************************************
        'Reverse the Alphabet Mapping to get the Number value!
        Dim sNewKey As String = reverseAlphaMap(pKey)

        '********************************************
        '*  All Lease Keys have 10 digits. Extract the 5 sets of two digits.
        '*  Ignore the Month on the final digits to allow a 2 month window.
        sOddString = Mid(sNewKey, 3, 2) 'BC
        sOddString = sOddString & Mid(sNewKey, 7, 2) 'FG
        sOddString = sOddString & Mid(sNewKey, 5, 2) 'DE
        sOddString = sOddString & Mid(sNewKey, 10, 2) 'IJ
        sOddString = sOddString & Mid(sNewKey, 13, 2) 'M #N

        '*  The Odd Digits should be G L
        sDigits = Mid(sNewKey, 9, 1) 'G
        sDigits = sDigits & Mid(sNewKey, 12, 1) 'L

        For iPos = 1 To 10
            iSum += Int(Mid(sOddString, iPos, 1))
        Next

        If Int(CType(sDigits, String)) = Int((iSum / 2) + 5) Then
            bReturn = True
        End If

        Return bReturn
    End Function

    Private Function checkFullSum(ByVal pKey As String) As Boolean
        Dim bReturn As Boolean
        Dim iPos As Short
        Dim iSum As Short
        Dim sOddString As String
        Dim sDigits As String

        '****************************************
        'Reverse the Alphabet Mapping to get the Number value!
        Dim sNewKey As String = reverseAlphaMap(pKey)

        '********************************************
        '*  All Full Keys have 8 digits in the first ten digits so we ignore digits FH
        '*  Ignore the Month on the final digits to allow a 2 month window.
        sOddString = Mid(sNewKey, 3, 2) 'BC
        sOddString = sOddString & Mid(sNewKey, 7, 2) 'FG
        sOddString = sOddString & Mid(sNewKey, 5, 2) 'DE
        sOddString = sOddString & Mid(sNewKey, 10, 2) 'IJ
        '*  Don't worry about the date

        '*  The Odd Digits should be G L
        sDigits = Mid(sNewKey, 9, 1) 'G
        sDigits = sDigits & Mid(sNewKey, 12, 1) 'L

        For iPos = 1 To 8
            iSum += Int(Mid(sOddString, iPos, 1))
        Next

        If Int(CType(sDigits, String)) = Int((iSum / 2) + 3) Then
            bReturn = True
        End If

        Return bReturn
    End Function

    Private Function reverseAlphaMap(ByVal pString As String) As String
        Dim sNewKey As String = ""
        Dim iPos As Short
        Dim sLookup As String

        For iPos = 1 To pString.Length
            sLookup = UCase(Mid(pString, iPos, 1))
            Select Case sLookup
                'L
                'K
                'P
                Case "L", "K", "P"
                    sNewKey += "0"

                    'A
                    'Z
                    'H
                Case "A", "Z", "H"
                    sNewKey += "1" 'this is a one

                    'R
                    'W
                    'X
                Case "R", "W", "X"
                    sNewKey += "3"

                    'M
                    'T
                    'E
                Case "M", "T", "E"
                    sNewKey += "7"

                    'S
                    'C
                    'G
                Case "S", "C", "G"
                    sNewKey += "8"

                Case Else
                    sNewKey += sLookup

            End Select

        Next

        Return sNewKey
    End Function
End Class
