' Makes a lookup-mode enumeration available through MEF-exported resolvers. XlLookAtResolver turns
' an Excel-typed subject into an empty Result tagged with ExcelXlLookAtType.Id. xlPartResolver and
' xlWholeResolver take that type id as their subject and return fixed integers. Each resolver
' registers one action_noparam that accepts only parameterless access and writes its value to the
' accessor before marking it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Member constant whose action returns 2; it has no fields and no state.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPartResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is ExcelXlLookAtType.Id and the result is the integer type. These repeat
            ' the resolver's SubjectTypeIds and ResultTypeIds, so both must be changed together.
            MyBase.New("noparam", attributes, ExcelXlLookAtType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' The access is taken only when it has no parameters; scope and context are not
            ' consulted.
            If accessor.Has0Params Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Trace: a parameterless access passes CanHandle and receives 2. The value is then
            ' stored on the accessor, and only after that is resolved set.
            Dim result1 = IntegerType.Result(2)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' Constant attribute; XlLookAtResolver below passes None instead.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPart"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLookAtType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            ' Child id built from the excel.xllookat prefix and the lower-cased name.
            Return "excel.xllookat.xlpart"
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
''' Member constant whose action returns 1; otherwise shaped like xlPartResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlWholeResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLookAtType.Id, IntegerType.Id)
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

            ' Fixed value 1, independent of subject, scope and context.
            Dim result1 = IntegerType.Result(1)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' The single action, so any access with arguments goes unhandled.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlWhole"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLookAtType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xllookat.xlwhole"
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
''' Entry point of this enumeration: it takes the general Excel type and yields the type that both
''' member resolvers above use as their subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlLookAtResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The direction is reversed from the member actions: subject ExcelType.Id, result
            ' ExcelXlLookAtType.Id.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLookAtType.Id)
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

            ' Each call creates its own Result, which carries no payload.
            Dim result1 = New Result()

            ' Only the type id is set. It equals SubjectTypeIds of xlPartResolver and
            ' xlWholeResolver.
            result1.TypeId = ExcelXlLookAtType.Id

            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        ' Passes None, unlike the Constant used by the two members.
        Dim action1 = New action_noparam(ResolverActionAttributes.None)

        _actions.Add(action1)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlLookAt"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlLookAtType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Parent id that both member ids extend with a dot and a suffix.
            Return "excel.xllookat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Its own image key; the members use constant.
            Return "xllookat"
        End Get
    End Property

End Class
