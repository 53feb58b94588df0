''' <summary>
''' Holds process-wide settings in the shared fields of gApp. clsMain reads and changes the
''' data-file services of mail profiles through the ProfMan library. Every clsMain method builds a
''' fresh ProfMan.Profiles collection, so no profile state is kept between calls. The archive
''' methods pick a profile the same way: the default one when no name is given, or else any profile
''' whose name matches without regard to case. They then walk its services and treat only MSPST MS
''' and MSUPST MS services as data files. Attach, detach and rename report an empty string on
''' success, a fixed message when the profile or file is missing, or exception text when configuring
''' fails.
''' </summary>
Public Class gApp
    Public Shared strOutlookExePath As String

    ''' <summary>
    ''' These shared fields are global to the process. bSaveXML starts True, bOpenedFromStartup
    ''' starts False, and the others start at their type defaults.
    ''' </summary>
    Public Shared bSaveXML As Boolean = True
    Public Shared bOS64 As Boolean
    Public Shared bOutlook64 As Boolean
    Public Shared bApp64 As Boolean
    Public Shared strProfiles As String
    Public Shared bOpenedFromStartup As Boolean = False
End Class

Public Class clsMain


    Public Shared Function PSTListing(Optional strProfile As String = "") As String()
        ' Index 0 is reserved for the count written at the end, so entries start at index 1.
        Dim varData() As String = New String(0) {}
        Dim ivService As Integer
        Dim ivProfile As Integer
        Dim objProfiles As New ProfMan.Profiles
        Dim objProfile As ProfMan.Profile
        Dim objService As ProfMan.Service
        Dim objServices As ProfMan.Services
        Dim strPSTPath As String = ""
        Dim bDefaultProfile As Boolean = False

        For ivProfile = 1 To objProfiles.Count
            objProfile = objProfiles(ivProfile)
            bDefaultProfile = False
            ' An empty name selects the profile flagged default. Otherwise the match ignores case,
            ' and every matching profile is listed because this loop never exits early.
            If strProfile = "" Then
                If objProfile.Default Then
                    bDefaultProfile = True
                End If
            Else
                If objProfile.Name.ToLower = strProfile.ToLower Then
                    bDefaultProfile = True
                End If
            End If
            If bDefaultProfile Then
                objServices = objProfile.Services
                For ivService = 1 To objServices.Count
                    objService = objServices(ivService)
                    If objService.ServiceName = "MSPST MS" Or objService.ServiceName = "MSUPST MS" Then
                        ' Reads, from the first provider's profile section, the property this code
                        ' treats as the file path.
                        strPSTPath = objService.Providers(1).ProfSect(&H6700001E)

                        ' ReDim's upper bound is the old length, so the array grows by one and the
                        ' new last slot takes the entry. For example, length 1 becomes 2 and slot
                        ' 1 gets "Name|path".
                        ReDim Preserve varData(varData.Length)
                        varData(varData.Length - 1) = objService.DisplayName & "|" & strPSTPath
                    End If
                Next
            End If
        Next

        ' Stores the entry count as text in slot 0. With two archives found the array has length 3
        ' and slot 0 holds "2". With no matching profile or no data files it holds "0".
        varData(0) = varData.Length - 1
        Return varData
    End Function

    ''' <summary>
    ''' Returns "" on success, "Profile not found" when no profile is selected, "Already in profile"
    ''' when the path is already present, or exception text if configuring fails. Only the first
    ''' selected profile is touched, since every branch exits the outer loop.
    ''' </summary>
    Public Shared Function PSTAttach(strPSTPath As String, Optional strProfile As String = "") As String
        Dim strResult As String = "Profile not found"
        Dim ivService As Integer
        Dim ivProfile As Integer
        Dim objProfiles As New ProfMan.Profiles
        Dim objProfile As ProfMan.Profile
        Dim objService As ProfMan.Service
        Dim objServices As ProfMan.Services
        Dim objPropBag As ProfMan.PropertyBag
        Dim bDefaultProfile As Boolean = False
        Dim bDuplicate As Boolean = False

        For ivProfile = 1 To objProfiles.Count
            objProfile = objProfiles(ivProfile)
            bDefaultProfile = False
            If strProfile = "" Then
                If objProfile.Default Then
                    bDefaultProfile = True
                End If
            Else
                If objProfile.Name.ToLower = strProfile.ToLower Then
                    bDefaultProfile = True
                End If
            End If
            If bDefaultProfile Then
                objServices = objProfile.Services
                For ivService = 1 To objServices.Count
                    objService = objServices(ivService)
                    If objService.ServiceName = "MSPST MS" Or objService.ServiceName = "MSUPST MS" Then
                        ' The duplicate test compares paths only and ignores case, so the same
                        ' file under another display name still counts as present.
                        If String.Compare(objService.Providers(1).ProfSect(&H6700001E), strPSTPath, True) = 0 Then
                            strResult = "Already in profile"
                            bDuplicate = True
                            Exit For
                        End If
                    End If
                Next
                If Not (bDuplicate) Then
                    objServices = objProfile.Services
                    ' New services are always added as the MSUPST MS type, although the matching
                    ' above also accepts MSPST MS.
                    objService = objServices.Add("MSUPST MS")
                    objPropBag = New ProfMan.PropertyBag
                    ' Sets the same path property that PSTListing reads, and Configure below
                    ' applies it to the new service.
                    objPropBag.Add(&H6700001E, strPSTPath)
                    Try
                        ' The two leading arguments are left at their defaults, and only the
                        ' property bag is passed.
                        objService.Configure(, , objPropBag)
                        strResult = ""
                    Catch ex As System.Exception
                        strResult = ex.ToString()
                    End Try
                    If strResult = "" Then
                        Exit For
                    Else
                        ' Rolls back the half-added service, which Add placed last: another archive
                        ' may have the same default name. The exception text is still returned.
                        objServices.Delete(objServices.Count)
                        Exit For
                    End If
                Else
                    Exit For
                End If
            End If
        Next
        Return strResult
    End Function

    ''' <summary>
    ''' bPSTFullpathProvided decides whether strPSTDisplayName is compared with each data file's
    ''' path or with its display name. Both comparisons ignore case.
    ''' </summary>
    Public Shared Function PSTDetach(strPSTDisplayName As String, Optional bPSTFullpathProvided As Boolean = False, Optional strProfile As String = "") As String
        Dim strResult As String = "Profile not found"
        Dim ivService As Integer
        Dim ivProfile As Integer
        Dim objProfiles As New ProfMan.Profiles
        Dim objProfile As ProfMan.Profile
        Dim objService As ProfMan.Service
        Dim objServices As ProfMan.Services
        Dim strPSTPath As String = ""
        Dim bDefaultProfile As Boolean = False
        Dim bFound As Boolean = False

        For ivProfile = 1 To objProfiles.Count
            objProfile = objProfiles(ivProfile)
            bDefaultProfile = False
            If strProfile = "" Then
                If objProfile.Default Then
                    bDefaultProfile = True
                End If
            Else
                If objProfile.Name.ToLower = strProfile.ToLower Then
                    bDefaultProfile = True
                End If
            End If
            If bDefaultProfile Then
                ' Once a profile is selected the message changes, so "Profile not found" reaches
                ' the caller only when no profile matched.
                strResult = "PST not found in profile"
                objServices = objProfile.Services
                For ivService = 1 To objServices.Count
                    objService = objServices(ivService)
                    If objService.ServiceName = "MSPST MS" Or objService.ServiceName = "MSUPST MS" Then
                        If bPSTFullpathProvided Then
                            strPSTPath = objService.Providers(1).ProfSect(&H6700001E)
                        Else
                            strPSTPath = objService.DisplayName
                        End If
                        If String.Compare(strPSTPath, strPSTDisplayName, True) = 0 Then
                            bFound = True
                            Exit For
                        End If

                    End If
                Next
                If bFound Then
                    ' Exit For leaves ivService at the matching index, so this deletes that same
                    ' service. Without a match the loop ends with ivService past Count, but bFound
                    ' keeps that value from being used.
                    objServices.Delete(ivService)
                    strResult = ""
                    Exit For
                Else
                    ' Only the first selected profile is searched, even if more profiles match the
                    ' name.
                    Exit For
                End If
            End If
        Next
        Return strResult
    End Function

    ''' <summary>
    ''' Finds the data file the same way as PSTDetach, then configures the matched service with
    ''' strPSTNewname. It returns "" on success and otherwise gives the same messages as PSTDetach.
    ''' </summary>
    Public Shared Function PSTRename(strPSTNewname As String, strPSTDisplayName As String, Optional bPSTFullpathProvided As Boolean = False, Optional strProfile As String = "") As String
        Dim strResult As String = "Profile not found"
        Dim ivService As Integer
        Dim ivProfile As Integer
        Dim objProfiles As New ProfMan.Profiles
        Dim objProfile As ProfMan.Profile
        Dim objService As ProfMan.Service
        Dim objServices As ProfMan.Services
        Dim strPSTPath As String = ""
        Dim bDefaultProfile As Boolean = False
        Dim bFound As Boolean = False

        For ivProfile = 1 To objProfiles.Count
            objProfile = objProfiles(ivProfile)
            bDefaultProfile = False
            If strProfile = "" Then
                If objProfile.Default Then
                    bDefaultProfile = True
                End If
            Else
                If objProfile.Name.ToLower = strProfile.ToLower Then
                    bDefaultProfile = True
                End If
            End If
            If bDefaultProfile Then
                strResult = "PST not found in profile"
                objServices = objProfile.Services
                For ivService = 1 To objServices.Count
                    objService = objServices(ivService)
                    If objService.ServiceName = "MSPST MS" Or objService.ServiceName = "MSUPST MS" Then
                        If bPSTFullpathProvided Then
                            strPSTPath = objService.Providers(1).ProfSect(&H6700001E)
                        Else
                            strPSTPath = objService.DisplayName
                        End If

                        If String.Compare(strPSTPath, strPSTDisplayName, True) = 0 Then
                            bFound = True
                            Dim pbObjProps As New ProfMan.PropertyBag
                            ' Sets the property this code uses for the new name. The path property
                            ' is not part of this bag.
                            pbObjProps.Add(&H3001001E, strPSTNewname)
                            Try
                                ' A failed Configure returns the exception text, as in PSTAttach.
                                objService.Configure(, , pbObjProps)
                            Catch ex As System.Exception
                                ' Return leaves the function at once, so the outer loop and
                                ' strResult are skipped.
                                Return ex.ToString()
                            End Try

                            Exit For
                        End If
                    End If
                Next
                If bFound Then
                    strResult = ""
                    Exit For
                Else
                    Exit For
                End If
            End If
        Next
        Return strResult
    End Function

    ''' <summary>
    ''' Looks up a data file by path, ignoring case, and returns its display name.
    ''' </summary>
    Public Shared Function PSTGetName(strPSTPath As String, Optional strProfile As String = "") As String
        Dim strResult As String = "Profile not found"
        Dim ivService As Integer
        Dim ivProfile As Integer
        Dim objProfiles As New ProfMan.Profiles
        Dim objProfile As ProfMan.Profile
        Dim objService As ProfMan.Service
        Dim objServices As ProfMan.Services
        Dim bDefaultProfile As Boolean = False
        Dim bFound As Boolean = False

        For ivProfile = 1 To objProfiles.Count
            objProfile = objProfiles(ivProfile)
            bDefaultProfile = False
            If strProfile = "" Then
                If objProfile.Default Then
                    bDefaultProfile = True
                End If
            Else
                If objProfile.Name.ToLower = strProfile.ToLower Then
                    bDefaultProfile = True
                End If
            End If
            If bDefaultProfile Then
                strResult = "PST not found in profile"
                objServices = objProfile.Services
                For ivService = 1 To objServices.Count
                    objService = objServices(ivService)
                    If objService.ServiceName = "MSPST MS" Or objService.ServiceName = "MSUPST MS" Then
                        If String.Compare(objService.Providers(1).ProfSect(&H6700001E), strPSTPath, True) = 0 Then
                            bFound = True
                            strResult = objService.DisplayName
                            Exit For
                        End If

                    End If
                Next
                If bFound Then
                    Exit For
                Else
                    ' A selected profile that lacks the file yields "", overwriting the message
                    ' set above. Callers therefore get "Profile not found" only when no profile
                    ' matched, and "" when the file is absent.
                    strResult = ""
                    Exit For
                End If
            End If
        Next
        Return strResult
    End Function

    ''' <summary>
    ''' Lists every profile name, not just the default. strProfileDefault is ByRef and receives the
    ''' default profile's name; it keeps its incoming value when no profile is flagged default.
    ''' </summary>
    Public Shared Function ProfileList(Optional ByRef strProfileDefault As String = "") As String()
        ' Slot 0 is never filled, so names begin at index 1, and unlike PSTListing no count is
        ' stored. With three profiles the array has length 4.
        Dim varData() As String = New String(0) {}
        Dim objProfiles As New ProfMan.Profiles
        Dim objProfile As ProfMan.Profile
        Dim ivProfile As Integer

        For ivProfile = 1 To objProfiles.Count
            objProfile = objProfiles(ivProfile)
            ReDim Preserve varData(varData.Length)
            varData(varData.Length - 1) = objProfile.Name
            If objProfile.Default Then
                strProfileDefault = objProfile.Name
            End If
        Next

        Return varData
    End Function

    Public Shared Function ProfileSetDefault(ByRef strProfileDefault As String) As Object
        Dim objProfiles As New ProfMan.Profiles
        Dim bFound As Boolean = False
        Dim ivProfile As Integer

        For ivProfile = 1 To objProfiles.Count
            ' This comparison is exact and case-sensitive, unlike the profile matching in the
            ' archive methods, so "work" does not select "Work".
            If strProfileDefault = objProfiles(ivProfile).Name Then
                ' Every profile with exactly this name is set as default, because the loop does
                ' not stop at the first match.
                objProfiles(ivProfile).Default = True
                bFound = True
            End If
        Next
        ' The Boolean is returned as Object: True if any profile matched, otherwise False.
        ProfileSetDefault = bFound
    End Function

End Class
