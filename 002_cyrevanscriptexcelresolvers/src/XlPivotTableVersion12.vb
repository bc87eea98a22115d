Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Primitives
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' Version constants under the version-list group: xlPivotTableVersion2000 is 0, Version10 is
''' 1, Version11 is 2, Version12 is 3, and VersionCurrent is -1. The numbered versions rise by
''' one, so version n maps to n - 9; for example, 12 - 9 = 3.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPivotTableVersion10Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one action this resolver offers. The properties below are fixed metadata, so
    ''' this action is the only place where a reference to the constant gets its value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' ReturnsResult, because Execute produces an integer, unlike the Promoted group
        ' resolver that holds these constants.
        Dim action As New action_noparam(ResolverActionAttributes.ReturnsResult)
        ' _actions is inherited from AbstractExcelResolver. The action added here decides, through
        ' CanHandle and Execute, whether a reference is answered and with what value.
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Name is the mixed-case form. The shared Id repeats it in lower case after the group prefix,
    ''' so a rename must change both strings.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPivotTableVersion10"
        End Get
    End Property

    ''' <summary>
    ''' Must agree with the result type passed to action_noparam and with the IntegerType.Result
    ''' value built in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the version-list group, the type the XlPivotTableVersionList
            ' resolver returns, so this constant is reached through that group.
            Return ExcelXlPivotTableVersionListType.Id
        End Get
    End Property

    ''' <summary>
    ''' Because Id is shared, it can be read without an instance. TypeId returns this same string,
    ''' so the static and instance identifiers stay equal.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' The Id is the group resolver's Id, a dot, and the lower-cased Name.
            Return "excel.xlpivottableversionlist.xlpivottableversion10"
        End Get
    End Property

    ''' <summary>
    ''' Returning the shared Id, rather than repeating the literal, means the two identifiers cannot
    ''' drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All five resolvers here use the same "constant" key, so each version value is shown with the
    ''' same image.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each of the five resolvers has its own nested action_noparam. The InitializeMetadata of each
    ''' class therefore creates its own nested type, not a sibling's.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        ''' <summary>
        ''' The attributes come from InitializeMetadata, which always passes ReturnsResult.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These must match SubjectTypeIds and ResultTypeIds, or the action advertises a
            ' different subject or result than the resolver.
            MyBase.New("noparam", attributes, ExcelXlPivotTableVersionListType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only a reference written with no parameters is accepted. A reference carrying arguments
        ''' is not matched, and this resolver registers no other action to take it.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Version 10 maps to 1 (10 - 9).
            Dim result As Result = IntegerType.Result(1)
            ' The result is stored on the accessor before resolved is set to True. Code that sees
            ' resolved as True therefore finds the value already in place.
            accessor.result = result
            accessor.resolved = True
            ' Returns the same object held in accessor.result, so a caller can read the value
            ' either from the return or from the accessor.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Version 11 maps to 2 (11 - 9).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPivotTableVersion11Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same single ReturnsResult action as version 10. Among these resolvers, only the name strings
    ''' and the integer in Execute differ.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.ReturnsResult)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lower-casing gives "xlpivottableversion11", which follows the group prefix in Id
            ' below.
            Return "xlPivotTableVersion11"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Every resolver in this file has this same subject, so all five constants sit under
            ' the one version-list group.
            Return ExcelXlPivotTableVersionListType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpivottableversionlist.xlpivottableversion11"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotTableVersionListType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter references only, as with version 10.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result = IntegerType.Result(2)
            ' Result first, then the resolved flag, in the same order as the other actions.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Version 12 maps to 3 (12 - 9), the highest number given here.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPivotTableVersion12Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same action setup as the other versions; only the value returned by Execute changes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.ReturnsResult)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The Id below is this name lower-cased after "excel.xlpivottableversionlist.".
            Return "xlPivotTableVersion12"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Keep this equal to the subject id given in action_noparam's constructor.
            Return ExcelXlPivotTableVersionListType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Digits are unaffected by lower-casing, so only the letters change from Name.
            Return "excel.xlpivottableversionlist.xlpivottableversion12"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids must stay equal to SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("noparam", attributes, ExcelXlPivotTableVersionListType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is an integer, so scripts can order the numbered versions numerically: 3 >
            ' 2 > 1 > 0.
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Version 2000 maps to 0, one below version 10's value of 1.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPivotTableVersion2000Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same single action as the others. The n - 9 rule does not fit this name, because 2000 - 9
    ''' would be 1991, not the 0 returned in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.ReturnsResult)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The only name here ending in a four-digit number.
            Return "xlPivotTableVersion2000"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPivotTableVersionListType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Ends in "xlpivottableversion2000"; lower-casing leaves the digits as they are.
            Return "excel.xlpivottableversionlist.xlpivottableversion2000"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotTableVersionListType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter references only, like every other action in this file.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Zero is this constant's real value. Code that treats 0 as missing would lose it.
            Dim result As Result = IntegerType.Result(0)
            accessor.result = result
            ' Set after the result is stored, as in the other resolvers.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Current resolves to -1, outside 0..3. It is the only negative version value, so a test such
''' as "at least version 10" (value &gt;= 1) is false for it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPivotTableVersionCurrentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same action setup, but Execute returns the one negative value in this group.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.ReturnsResult)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The Id below lower-cases "Current" to "current".
            Return "xlPivotTableVersionCurrent"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Current shares the version-list subject with the numbered versions, so it is reached
            ' the same way despite its value.
            Return ExcelXlPivotTableVersionListType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' Unlike the numbered Ids, this one ends in a word, not digits.
            Return "excel.xlpivottableversionlist.xlpivottableversioncurrent"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotTableVersionListType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter references only, the same test as the numbered versions.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed at -1. It is not replaced by the highest numbered version value (3).
            Dim result As Result = IntegerType.Result(-1)
            accessor.result = result
            ' Marked resolved only after the -1 result is stored on the accessor.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
