Public Class Security

    Public Enum SecurityFeatureLevel
        sflUnknownFeature
        sflFullAccess
        sflReadOnlyAccess
        sflNoAccess
    End Enum

    Public Structure Feature
        Dim Keyword As String
        Dim AccessLevel As SecurityFeatureLevel
        Dim AccessValue As Decimal
    End Structure

    Private Shared NoSecurity As Boolean

    Private Shared Features As New Collection
    Private Shared FeaturesLoaded As Boolean = False

    ''' <summary>
    ''' With no security file every feature reads as sflNoAccess; a keyword not in the file gives
    ''' sflUnknownFeature.
    ''' </summary>
    Public Shared Function AccessFeatureLevel(ByVal Keyword As String) As SecurityFeatureLevel
        'This function returns the current access level from the specified 
        'security feature.  When you open a form that relies on security,
        'use the Is_Feature_Available function to see if you are allowed to 
        'access the form.  Then, as you add functions to the form, disable them
        'according to the value returned from Access_Feature_Level.  Remember to
        'include the function in Is_Feature_Available as well.
        'Keep a central list of all security features that you define so that you
        'can keep them straight.

        Dim F As Feature
        ' Settings load once on the first query; ReloadSecuritySettings or a new Security instance
        ' reads the file again.
        If Not FeaturesLoaded Then LoadSecuritySettings()
        If NoSecurity Then Return SecurityFeatureLevel.sflNoAccess
        Try
            F = Features(Keyword.ToUpper)
            AccessFeatureLevel = F.AccessLevel
        Catch
            AccessFeatureLevel = SecurityFeatureLevel.sflUnknownFeature
        End Try
    End Function
    ''' <summary>
    ''' Returns 0 when there is no security file and -1 for a keyword not in it.
    ''' </summary>
    Public Shared Function AccessFeatureValue(ByVal Keyword As String) As Double
        'Returns the Feature value.

        Dim F As Feature
        If Not FeaturesLoaded Then LoadSecuritySettings()
        If NoSecurity Then Return 0
        Try
            F = Features(Keyword.ToUpper)
            AccessFeatureValue = CDbl(F.AccessValue)
        Catch
            AccessFeatureValue = -1
        End Try
    End Function

    ''' <summary>
    ''' A missing file and an unknown keyword both count as not granted here and in
    ''' PartialAccessFeature; NoAccessFeature returns True for both.
    ''' </summary>
    Public Shared Function FullAccessFeature(ByVal Keyword As String) As Boolean
        Dim F As Feature
        If Not FeaturesLoaded Then LoadSecuritySettings()
        If NoSecurity Then Return False
        Try
            F = Features(Keyword)
            FullAccessFeature = F.AccessLevel = SecurityFeatureLevel.sflFullAccess
        Catch
            'If the feature is not in the list, assume that it is not turned on.
            FullAccessFeature = False
        End Try
    End Function

    Public Shared Function PartialAccessFeature(ByVal Keyword As String) As Boolean
        Dim F As Feature
        If Not FeaturesLoaded Then LoadSecuritySettings()
        If NoSecurity Then Return False
        Try
            F = Features(Keyword)
            PartialAccessFeature = F.AccessLevel = SecurityFeatureLevel.sflReadOnlyAccess
        Catch
            'If the feature is not in the list, assume that it is not turned on.
            PartialAccessFeature = False
        End Try
    End Function

    Public Shared Function NoAccessFeature(ByVal Keyword As String) As Boolean
        Dim F As Feature
        If Not FeaturesLoaded Then LoadSecuritySettings()
        If NoSecurity Then Return True
        Try
            F = Features(Keyword)
            NoAccessFeature = F.AccessLevel = SecurityFeatureLevel.sflNoAccess
        Catch
            'If the feature is not in the list, assume that it is not turned on.
            NoAccessFeature = True
        End Try
    End Function

    Public Sub New()
        LoadSecuritySettings()
    End Sub

    Public Shared Sub ReloadSecuritySettings()
        LoadSecuritySettings()
    End Sub

    ''' <summary>
    ''' Each line is "keyword,level,value". The level is the enum's number, so "KEY,2,150" gives
    ''' read-only access with value 150, and 0 or text gives sflUnknownFeature. A line with fewer
    ''' than three fields or a repeated keyword throws out of this sub, leaving FeaturesLoaded False
    ''' so the next query tries again.
    ''' </summary>
    Private Shared Sub LoadSecuritySettings()
        'LoadSecuritySettings Loads the users security settings for
        'the current practice.  It uses the collection Features which it
        'depends on being the correct collection for the user.  Make sure you load
        'the user collection before calling this function.

        Dim FS As IO.StreamReader
        Dim NewFeature As Feature
        Dim SecurityFields() As String
        Dim DataValue As String
        Features.Clear()
        FeaturesLoaded = False
        Try
            FS = New IO.StreamReader(DataPath & "Secu" & PortNumber & ".txt")
        Catch ex As Exception
            NoSecurity = True
            FeaturesLoaded = True
            Exit Sub
        End Try
        Try
            Do Until FS.EndOfStream
                DataValue = FS.ReadLine
                SecurityFields = DataValue.Split(",")
                NewFeature.Keyword = SecurityFields(0).ToUpper
                NewFeature.AccessLevel = Val(SecurityFields(1))
                NewFeature.AccessValue = Val(SecurityFields(2))
                Features.Add(NewFeature, NewFeature.Keyword)
            Loop
        Finally
            FS.Close()
        End Try
        NoSecurity = False
        FeaturesLoaded = True
    End Sub
End Class
