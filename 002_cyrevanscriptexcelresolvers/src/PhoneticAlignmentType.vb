' Exposes the phonetic alignment enumeration to the script engine as three MEF-exported resolvers:
' one for the enumeration type and one for each named member. The type resolver takes an ExcelType
' subject and yields a value-less Result tagged with ExcelXlPhoneticAlignmentType.Id. That is
' exactly the subject type id the two member resolvers declare, so the member lookup lines up
' behind the type lookup. Each member resolver answers with a fixed integer: 1 for
' xlPhoneticAlignLeft and 0 for xlPhoneticAlignNoControl. Every class adds a single parameterless
' action in InitializeMetadata, and that action writes its Result into the accessor and marks it
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets a MEF composition container find this class under the IElementResolver
''' contract; without it the class is not offered by that contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPhoneticAlignLeftResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' IsConstantMember flags this action as an enumeration value, unlike the type resolver
        ' below, which passes None; only one action is added here.
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPhoneticAlignLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPhoneticAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is the enumeration id plus one lowercase member segment:
            ' "excel.xlphoneticalignment" + ".xlphoneticalignleft". TypeId returns it, while Name
            ' keeps the mixed-case spelling.
            Return "excel.xlphoneticalignment.xlphoneticalignleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Base arguments in order are the action name "noparam", the attributes, the subject
            ' type id the action applies to and the result type id it produces; they repeat
            ' SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlPhoneticAlignmentType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a parameterless access is accepted; an accessor carrying any parameter makes
            ' CanHandle return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute does not re-check Has0Params, so every accessor it receives gets the same
            ' constant; IntegerType.Result is asked for a result carrying 1.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            ' The Result is stored before resolved is set, and the same object is returned to the
            ' caller.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


<Export(GetType(IElementResolver))> _
Public Class xlPhoneticAlignNoControlResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.IsConstantMember)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPhoneticAlignNoControl"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPhoneticAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Differs from the left-alignment resolver only in Name, this Id and the value 0
            ' returned by Execute.
            Return "excel.xlphoneticalignment.xlphoneticalignnocontrol"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPhoneticAlignmentType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class XlPhoneticAlignmentResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' None instead of IsConstantMember: this action resolves the enumeration type, not one of
        ' its values.
        Dim action As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPhoneticAlignment"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Result and subject are swapped relative to the member resolvers: this one takes an
            ' ExcelType subject and produces the enumeration type id.
            Return ExcelXlPhoneticAlignmentType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlphoneticalignment"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key is the lowercase enumeration name rather than "constant", which
            ' separates the type entry from its members.
            Return "xlphoneticalignment"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPhoneticAlignmentType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                          context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result carries only a TypeId and no value. That type id equals the
            ' SubjectTypeIds of xlPhoneticAlignLeftResolver and xlPhoneticAlignNoControlResolver.
            Dim res As New Result
            res.TypeId = ExcelXlPhoneticAlignmentType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
