' Exposes XlTextParsingType as a parameterless element on an ExcelType subject, yielding a value
' whose type id is ExcelXlTextParsingTypeType.Id. That same id is the subject type of the
' xlDelimited and xlFixedWidth resolvers, so this resolver produces the type those constants
' consume. The single action registered in InitializeMetadata does the work.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlTextParsingTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_noparam(ResolverActionAttributes.T0)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlTextParsingType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlTextParsingTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    ''' <summary>
    ''' TypeId returns this shared Id, so the instance and static lookups see the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltextparsingtype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xltextparsingtype"
        End Get
    End Property
Public Class action_noparam
Inherits ElementResolverAction 

Public Sub New(attributes As ResolverActionAttributes)
    MyBase.New("noparam", attributes, ExcelType.Id,ExcelXlTextParsingTypeType.Id)

End Sub

''' <summary>
''' Returns False when the accessor carries any parameter, so only the bare form is handled.
''' </summary>
Public Overrides Function CanHandle(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Boolean
    If (accessor.Has0Params()) Then
        Return true
    End If
    Return false 
End Function

Public Overrides Function Execute(resolver As IElementResolver,scope As Scope,context As ElementContext,accessor As ElementAccessor) As Object

    Dim actionResult As Result
    ' Only TypeId is set on the new Result; no value is attached to it here.
    actionResult = new Result()
    actionResult.TypeId = ExcelXlTextParsingTypeType.Id
    accessor.result = actionResult
    accessor.resolved = True
    Return accessor.result
End Function
End Class

End Class
