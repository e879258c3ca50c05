Option Strict Off
Option Explicit On
Imports SJVars
Module modGlobals

    Public cDict As clsDict
    Public DataPath As String
    Public SETTINGS_FILE As String
    ''' <summary>
    ''' Start unregistered, with an empty name and serial, until something sets these.
    ''' </summary>
    Public RegName As String = ""      'Registered user name
    Public RegSerial As String = ""      'Registration serial number
    Public Registered As Boolean = False     'Application is registered

End Module
