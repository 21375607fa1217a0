Imports System.Xml.Serialization
Namespace ws

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://update.lorbenor.example")> _
    Public Enum ReportType

        '''<remarks/>
        Bug

        '''<remarks/>
        Comments
    End Enum

End Namespace
