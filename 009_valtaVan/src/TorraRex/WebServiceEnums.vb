Option Strict Off
Option Explicit On

Imports System
Imports System.Xml.Serialization

Namespace TorraRex
    
    '''<remarks>Status filter of GetProjectsByTicket and GetProjectsByUserAssigned. Sent as the member name.</remarks>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum ProjectStatus
        
        '''<remarks/>
        Open
        
        '''<remarks/>
        Closed
        
        '''<remarks/>
        All
    End Enum
    
    '''<remarks>Status filter of GetTasksByUserAssigned. Sent as the member name.</remarks>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum TaskListType
        
        '''<remarks/>
        Open
        
        '''<remarks/>
        Closed
        
        '''<remarks/>
        All
    End Enum
End Namespace
