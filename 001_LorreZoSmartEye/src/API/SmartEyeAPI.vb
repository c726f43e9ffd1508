Option Strict On
Option Explicit On


Namespace API
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UploadStatus", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_API")>  _
    Public Enum UploadStatus
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        EntryIDNotFound = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        NoUploadReceived = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        UploadComplete = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        InvalidUploadFound = 3
    End Enum
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DataTypes", [Namespace]:="http://schemas.datacontract.org/2004/07/SmartEye_API")>  _
    Public Enum DataTypes
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        TextValue = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        IntegerValue = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        BooleanValue = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        LongTextValue = 3
    End Enum
End Namespace
