Option Explicit On

Imports HelperLibrary

''' <summary>
''' EBApplicationSecurity holds the license fields as strings and round-trips them through one
''' Separator-delimited text. GenerateKeyString writes the fields, PopulateWithString reads them
''' back by position, and ValidateKey checks the loaded values, so the field order in the first two
''' methods must stay identical.
''' </summary>
Public Class EBApplicationSecurity

  Public Const S0 As String = "0"
  Public Const S1 As String = "1"
  Public Const Null As String = "NULL"
  Public Const SecretMaxOrgs As String = "$45rt%e2k;a;/dkdme8d;lf[230def39fd0ap1293dlfdl"
  Public Const InitialDate As String = "1/1/1900"
  ''' <summary>
  ''' Fields are delimited by the control character with code 3, so no field value may contain it or
  ''' the positions read by PopulateWithString would shift.
  ''' </summary>
  Public Const Separator As Char = ChrW(3)
  ''' <summary>
  ''' Eight is the number of fields GenerateKeyString writes.
  ''' </summary>
  Public Const MinData As Integer = 8

  Public AccountActive As Boolean
  Public DemoTrial As String
  Public ExpirationDate As String
  Public Intranet As String
  Public MaxOrgs As String
  Public MaxUsers As String
  Public OrganizationName As String
  Public OrganizationSys As String
  Public TimeCardEnabled As Boolean
  Public TimeCardExpirationDate As String
  Public TimeCardFlag As String

  Public Function GenerateKeyString() As String
    ' Field order is OrganizationSys, MaxUsers, ExpirationDate, TimeCardFlag,
    ' TimeCardExpirationDate, OrganizationName, Intranet, DemoTrial, each followed by Separator;
    ' PopulateWithString reads items 0 to 7 in this order.
    Dim result As String = String.Format("{0}{1}", OrganizationSys, Separator)

    Dim i As Integer

    Try
      ' The parse only tests whether MaxUsers is numeric. When it is, the text is appended
      ' unchanged, for example "25".
      i = Integer.Parse(MaxUsers)
      result += MaxUsers
    Catch ex As Exception
      ' For non-numeric text, any value other than "NULL" is written as "0", for example
      ' "UNLIMITED", while "NULL" is written as "NULL".
      result &= IIf(MaxUsers <> Null, "0", MaxUsers)
    End Try

    result += Separator

    Dim dt As Date

    Try
      ' A parseable date is kept verbatim and "NULL" stays "NULL". Any other text becomes
      ' InitialDate, which ValidateKey then rejects.
      dt = Date.Parse(ExpirationDate)
      result += ExpirationDate
    Catch ex As Exception
      result &= IIf(ExpirationDate = Null, Null, InitialDate)
    End Try

    result += Separator

    'Time Card

    result += String.Format("{0}{1}", TimeCardFlag, Separator)

    Try
      dt = Date.Parse(TimeCardExpirationDate)
      result += TimeCardExpirationDate
    Catch ex As Exception
      result &= IIf(TimeCardExpirationDate = Null, Null, InitialDate)
    End Try

    ' Format index {0} is Separator, so OrganizationName, Intranet and DemoTrial are each followed
    ' by one. This leaves a trailing separator and an empty ninth item when the text is split.
    result += Separator & String.Format("{1}{0}{2}{0}{3}{0}", Separator, OrganizationName, Intranet, DemoTrial)
    Return result
  End Function

  Public Sub PopulateWithString(ByVal strData As String)
    Try
      If String.IsNullOrEmpty(strData) Then
        Throw New Exception("The License key is empty.")
      End If
      ' The quoted form 'NULL' is normalised so that later comparisons against Null match it.
      strData = strData.Replace("'NULL'", Null)
      Dim items() As String = strData.Split(Separator)
      ' A short key aborts before any field is assigned, so the object keeps its earlier values.
      If items.Length < 8 Then
        Throw New Exception("The License key does not contain all data.")
      End If
      OrganizationSys = items(0)
      MaxUsers = items(1)
      ExpirationDate = items(2)
      TimeCardFlag = items(3)
      TimeCardExpirationDate = items(4)
      OrganizationName = items(5)
      Intranet = items(6)
      DemoTrial = items(7)
      ' A "NULL" expiration or an unparseable one sets AccountActive to True. A parsed date sets
      ' it from whether now is past that date; for example, yesterday gives about 1 day, which is
      ' above 0, so True.
      If ExpirationDate = Null Then
        AccountActive = True
      Else
        Try
          Dim dt As Date = Date.Parse(ExpirationDate)
          AccountActive = System.DateTime.Now.Subtract(dt).TotalDays > 0
        Catch ex As Exception
          AccountActive = True
        End Try
      End If
    Catch ex As Exception
      ' Errors here, including the empty and short-key errors, are only logged, so the caller gets
      ' no exception.
      Main.Log.WriteLine(ex)
    End Try
  End Sub

  ' The key string carries no add-ons, so no add-on is licensed by it.
  Public Function IsAddonLicensed(ByVal addon As EBLP.EBApplicationAddons, ByVal serverTime As DateTime) As Boolean
    Return False
  End Function

  Public Function SepChr() As String
    Return Separator.ToString
  End Function

  Public Sub ValidateKey(ByVal lngOrgSys As Long)
    Try
      ' A mismatch thrown inside this Try is caught at the Catch below. Callers therefore receive
      ' the "Invalid OrganizationSys" ExpiredException with the mismatch as its inner exception.
      Dim lngData As Long = Long.Parse(OrganizationSys)
      If lngOrgSys <> lngData Then
        Throw New ExpiredException(String.Format("Your current version is expired{0}." & vbCrLf & "Go to this link to upgrade your version http://upgrade.example", ", OrganizationSys does not match"))
      End If
    Catch ex As Exception
      Throw New ExpiredException(String.Format("Your current version is expired{0}." & vbCrLf & "Go to this link to upgrade your version http://upgrade.example", ", Invalid OrganizationSys"), ex)
    End Try
    If Not AccountActive Then
      Throw New ExpiredException(String.Format("Your current version is expired{0}." & vbCrLf & "Go to this link to upgrade your version http://upgrade.example", ", Inactive Account"))
    End If
    ' "NULL", empty text and "UNLIMITED" skip the count check. Any other value must parse as a
    ' Long and not be negative, so zero passes. A negative-count exception is caught below and
    ' rewrapped as "Invalid MaxUsers".
    If MaxUsers <> Null AndAlso MaxUsers <> "" AndAlso MaxUsers <> "UNLIMITED" Then
      Try
        If Long.Parse(MaxUsers) < 0 Then
          Throw New ExpiredException(String.Format("Your current version is expired{0}." & vbCrLf & "Go to this link to upgrade your version http://upgrade.example", ", MaxUsers is less than or equal zero"))
        End If
      Catch ex As Exception
        Throw New ExpiredException(String.Format("Your current version is expired{0}." & vbCrLf & "Go to this link to upgrade your version http://upgrade.example", ", Invalid MaxUsers"), ex)
      End Try
    End If
    ' GenerateKeyString writes InitialDate for an unparseable expiration, so a key built that way
    ' fails here.
    If ExpirationDate = InitialDate Then
      Throw New ExpiredException(String.Format("Your current version is expired{0}." & vbCrLf & "Go to this link to upgrade your version http://upgrade.example", ", Invalid ExpirationDate"))
    End If
  End Sub
End Class
