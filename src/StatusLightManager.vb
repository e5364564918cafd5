Imports Busylight

''' <summary>
''' Sends status notifications to a status light
''' </summary>
''' <remarks></remarks>
Public Class StatusLightManager
  Private _busyLightSdk As Busylight.SDK
  Private _lastStatus As Enums.ApplicationStatus
  Private _lastConnectedAmount As Integer = 0

  ''' <summary>
  ''' Max value for busylight volume
  ''' </summary>
  ''' <remarks></remarks>
  Public Const MaxVolume As Integer = 4

  ''' <summary>
  ''' The BusylightEnabled setting is read once here through Connect. Later changes to it need
  ''' another Connect call.
  ''' </summary>
  Public Sub New()
    Me.Connect()
  End Sub

  ''' <summary>
  ''' Sends the status to the status light without changing the cached status
  ''' </summary>
  ''' <param name="state"></param>
  ''' <remarks></remarks>
  Public Sub ShowStatusInternal(state As Enums.ApplicationStatus, Optional overideColor As Color = Nothing, Optional overideVolume As Integer = -1)

    Dim color As Color = New Color
    Dim volume As Integer = Me.Volume

    ' Nothing here means Color's default value, so callers that pass no colour get the colour
    ' configured for the state.
    If overideColor = Nothing Then
      Select Case state
        Case Enums.ApplicationStatus.NotLoggedIn
          color = Drawing.Color.Black
        Case Enums.ApplicationStatus.LoggedIn
          color = My.Settings.BusylightAvailableColor
        Case Enums.ApplicationStatus.Busy
          color = My.Settings.BusylightBusyColor
        Case Enums.ApplicationStatus.InCall
          color = My.Settings.BusylightCallColor
        Case Enums.ApplicationStatus.Ringing
          color = My.Settings.BusylightCallColor
      End Select
    Else
      color = overideColor
    End If

    ' Any volume of zero or more overrides the configured one; -1, the default, keeps the
    ' configured one.
    If overideVolume > -1 Then
      volume = overideVolume
    End If

    ' Only Ringing plays a sound. All other states just set the colour.
    If state = Enums.ApplicationStatus.Ringing Then
      _busyLightSdk.Alert(color.R, color.B, color.G, Busylight.BusylightSoundClip.Funky, VolumeToBusylightVolume(volume))
    Else
      _busyLightSdk.Light(color.R, color.B, color.G)
    End If
  End Sub

  ''' <summary>
  ''' Notifies the status change and changes it right back to the last one. Does not change the cached status.
  ''' </summary>
  ''' <param name="state"></param>
  ''' <param name="overideColor"></param>
  ''' <remarks></remarks>
  Public Sub PeekStatus(state As Enums.ApplicationStatus, overideColor As Color, overideVolume As Integer)
    If _busyLightSdk Is Nothing Then Exit Sub
    ShowStatusInternal(state, overideColor, overideVolume)
    ' Blocks the calling thread for one second so the peeked status stays visible before the
    ' cached one returns.
    System.Threading.Thread.Sleep(1000)
    ' The restore goes through ShowStatus, so it is skipped when the light is disabled or no
    ' device was counted.
    ShowStatus(_lastStatus)
  End Sub

  ''' <summary>
  ''' Sends the status to the status light
  ''' </summary>
  ''' <param name="state"></param>
  ''' <remarks></remarks>
  Public Sub ShowStatus(state As Enums.ApplicationStatus)
    ' Cached before the checks, so a status set while disabled or with no device attached can be
    ' replayed later by Busylight_Changed.
    _lastStatus = state

    If My.Settings.BusylightEnabled = False Or _lastConnectedAmount <= 0 Or _busyLightSdk Is Nothing Then Exit Sub

    ShowStatusInternal(state)
  End Sub

  ''' <summary>
  ''' Gets the current customly set volum for the busylight
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property Volume As Integer
    Get
      ' Values above 4 return 4. Values of 4 or less are returned unchanged.
      If My.Settings.BusylightVolume <= 4 Then
        Return My.Settings.BusylightVolume
      Else
        If My.Settings.BusylightVolume < 0 Then
          Return 0
        End If
        Return 4
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gets the Busylight volume for the current volume setting
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property BusylightVolume As BusylightVolume
    Get
      Return Me.VolumeToBusylightVolume(Volume)
    End Get
  End Property

  ''' <summary>
  ''' Turns the ADAT volume to busylight valua
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function VolumeToBusylightVolume(volumeValue As Integer) As BusylightVolume
    ' Maps 0 to 4 onto the SDK levels; MaxVolume is the top of this range.
    Select Case volumeValue
      Case 0
        Return Busylight.BusylightVolume.Mute
      Case 1
        Return Busylight.BusylightVolume.Low
      Case 2
        Return Busylight.BusylightVolume.Middle
      Case 3
        Return Busylight.BusylightVolume.High
      Case 4
        Return Busylight.BusylightVolume.Max
    End Select
  End Function


  ''' <summary>
  ''' Resets the status light to standby mode (Off)
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub Reset()

    If My.Settings.BusylightEnabled Then
      _busyLightSdk.Light(Busylight.BusylightColor.Off)
    End If
  End Sub

  Private Sub Busylight_Changed(sender As Object, e As EventArgs)
    ' Raised by the SDK when devices change; the count decides whether ShowStatus sends anything.
    Dim connectedAmount As Integer = _busyLightSdk.GetAttachedBusylightDeviceList.Count

    _lastConnectedAmount = connectedAmount

    If connectedAmount > 0 Then
      Me.ShowStatus(_lastStatus)
    End If
  End Sub

  ''' <summary>
  ''' Connects to the busylight presence indicator
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub Connect()
    ' When disabled, the light is switched off and the SDK is dropped, so later calls need Connect
    ' again.
    If My.Settings.BusylightEnabled = False Then
      If _busyLightSdk IsNot Nothing Then
        _busyLightSdk.Light(Busylight.BusylightColor.Off)
        _busyLightSdk = Nothing
      End If

      Exit Sub
    Else
      ' A new SDK instance is created on each enabled Connect, and its handler is attached to that
      ' instance.
      If _busyLightSdk IsNot Nothing Then
        RemoveHandler _busyLightSdk.BusyLightChanged, AddressOf Me.Busylight_Changed
      End If
      _busyLightSdk = New Busylight.SDK

      _lastConnectedAmount = _busyLightSdk.GetAttachedBusylightDeviceList.Count
      AddHandler _busyLightSdk.BusyLightChanged, AddressOf Me.Busylight_Changed
    End If
  End Sub

  ''' <summary>
  ''' Disconnects from the busylight presence indicator
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub Disconnect()
    If _busyLightSdk IsNot Nothing Then
      _busyLightSdk.Light(Busylight.BusylightColor.Off)
      ' The handler is detached before the SDK is dropped, so device changes no longer replay the
      ' status.
      RemoveHandler _busyLightSdk.BusyLightChanged, AddressOf Me.Busylight_Changed
      _busyLightSdk = Nothing
    End If
  End Sub

End Class
