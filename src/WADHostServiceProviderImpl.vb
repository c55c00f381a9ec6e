Imports com.sap.bi.et.wad.hosted

''' <summary>
''' The services this library hands to the hosted chart, map and report editors.
''' </summary>
Public Class WADHostServiceProviderImpl
    Implements IWADHostServicesProvider
End Class
