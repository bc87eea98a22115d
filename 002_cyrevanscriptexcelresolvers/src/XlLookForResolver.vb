' Makes a lookup-target enumeration available through MEF-exported resolvers. XlLookForResolver
' turns an Excel-typed subject into an empty Result tagged with ExcelXlLookForType.Id. Three
' member resolvers take that type id as their subject and return fixed integers: 0, 1 and 2. Each
' resolver registers one action_noparam that accepts only parameterless access, stores its value
' on the ElementAccessor and then flags it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Member constant whose action returns 0; it has no fields and no state.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLookForBlanksResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is ExcelXlLookForType.Id and the result is the integer type, matching
            ' SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlLookForType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Parameter count is the only test; resolver, scope and context are ignored.
            If accessor.Has0Params Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Zero is an actual returned value here, not an absent one. A parameterless access
            ' receives an integer result holding 0, and the accessor is still marked resolved.
            Dim result1 = IntegerType.Result(0)
            accessor.result = result1
            ' Set after result, so within this sequence the flag is never true while result holds
            ' an older value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' Constant attribute; XlLookForResolver below passes None instead.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLookForBlanks"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLookForType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            ' Child id built from the excel.xllookfor prefix and the lower-cased name.
            Return "excel.xllookfor.xllookforblanks"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class


''' <summary>
''' Member constant whose action returns 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLookForErrorsResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLookForType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Fixed value 1, independent of the subject.
            Dim result1 = IntegerType.Result(1)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' The one action, so this resolver never accepts arguments.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLookForErrors"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLookForType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xllookfor.xllookforerrors"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class


''' <summary>
''' Member constant whose action returns 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLookForFormulasResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLookForType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Returns 2. This duplicates values used in the other enumerations, but within this
            ' one the three members return distinct integers.
            Dim result1 = IntegerType.Result(2)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' Constant attribute, as for the other two members.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLookForFormulas"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLookForType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-cased member name appended to the parent id.
            Return "excel.xllookfor.xllookforformulas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class


''' <summary>
''' Entry point of this enumeration. It takes the general Excel type and yields the type that the
''' three member resolvers above declare as their subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlLookForResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Reverse direction from the member actions: subject ExcelType.Id, result
            ' ExcelXlLookForType.Id.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLookForType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' As with the members, only parameterless access is accepted.
            If accessor.Has0Params Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Each call builds its own Result, which carries no payload.
            Dim result1 = New Result()

            ' Only the type id is set. It equals SubjectTypeIds of the three member resolvers, the
            ' only link between them in the shown code.
            result1.TypeId = ExcelXlLookForType.Id

            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        ' Passes None rather than Constant; this is the one attribute difference from the members.
        Dim action1 = New action_noparam(ResolverActionAttributes.None)

        _actions.Add(action1)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlLookFor"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlLookForType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Parent id that each member id extends with a dot and its lower-cased name.
            Return "excel.xllookfor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Its own image key, while the members share constant.
            Return "xllookfor"
        End Get
    End Property

End Class
