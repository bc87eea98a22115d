' Makes a table-location enumeration available through resolvers that are exported via MEF.
' XlLocationInTableResolver takes an Excel-typed subject and returns an empty Result tagged with
' ExcelXlLocationInTableType.Id. Nine member resolvers declare that same id as their subject, and
' each answers with one fixed integer. Each resolver registers exactly one action_noparam in
' InitializeMetadata, and that action accepts an access only when it carries no parameters.
' Execute writes the value into the ElementAccessor and sets its resolved flag, so results travel
' back through the accessor; apart from the inherited _actions list, the resolvers hold no state
' of their own.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Exported as IElementResolver so the composition container can discover it with the other
''' resolvers. The class has no fields, so its behaviour comes entirely from the single action added
''' in InitializeMetadata and from the descriptive properties below.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnHeaderResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Nested action type. Every resolver in this file declares its own action_noparam, so the same
    ''' short name refers to a different class depending on which resolver encloses it.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The attributes come from InitializeMetadata rather than being fixed here, so the caller
        ''' decides whether this action is registered as constant.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are the action name, its attributes, the subject type id and the
            ' result type id. These two ids repeat SubjectTypeIds and ResultTypeIds below, so
            ' changing one pair without the other leaves the action and its resolver describing
            ' different types.
            MyBase.New("noparam", attributes, ExcelXlLocationInTableType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Resolver, scope and context are never read, so the decision depends only on whether the
        ''' access has parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' For example, xlColumnHeader written with no arguments passes this test. An access
            ' carrying one or more arguments falls through to the False return and is not taken by
            ' this action.
            If accessor.Has0Params Then

                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Produces the value without reading scope, context or the subject, so every accepted call
        ''' yields the same integer.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Trace: a parameterless access passes CanHandle, and then IntegerType.Result wraps
            ' -4110. The negative value is passed through as is, with no sign handling anywhere in
            ' this class.
            Dim result1 = IntegerType.Result(-4110)
            accessor.result = result1
            ' The result is stored before resolved is set, so within this sequence the accessor is
            ' never flagged resolved while it still holds an earlier value.
            accessor.resolved = True
            ' Returns the value read back from the accessor, which keeps the method's return value
            ' and accessor.result in step.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Fills the inherited _actions list. Because only one action is added, parameterless access is
    ''' the only form this resolver handles.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()


        ' Registered with ResolverActionAttributes.Constant. The XlLocationInTableResolver entry
        ' point further down passes None instead.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    ''' <summary>
    ''' Name keeps the mixed-case member spelling, while Id below is the lower-case dotted path
    ''' under excel.xllocationintable.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlColumnHeader"
        End Get
    End Property

    ''' <summary>
    ''' Declares the integer type, matching the result id passed to action_noparam.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the same id that XlLocationInTableResolver stamps on its Result. In the shown
    ''' code, that shared id is the only link between this constant and its enumeration.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLocationInTableType.Id
        End Get
    End Property



    ''' <summary>
    ''' Shared so the id can be read without an instance. It follows the pattern
    ''' excel.xllocationintable plus a dot and the lower-cased member name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xllocationintable.xlcolumnheader"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the shared Id, so the instance identifier and the type-level identifier cannot
    ''' differ.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    ''' <summary>
    ''' Every member constant in this file uses the constant image key; only the enumeration
    ''' resolver has a key of its own.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class


''' <summary>
''' Same shape as xlColumnHeaderResolver, differing only in the returned integer, the names and the
''' ids. None of the nine member resolvers share code beyond AbstractExcelResolver, so a structural
''' change must be repeated in each one by hand.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnItemResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' As above, the subject and result ids mirror this resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlLocationInTableType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Accepts only a parameterless access; the arguments resolver, scope and context play
            ' no part.
            If accessor.Has0Params Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields 5. Any access with arguments is refused by CanHandle
            ' above.
            Dim result1 = IntegerType.Result(5)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' A single constant action, so this resolver never accepts arguments.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlColumnItem"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLocationInTableType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            ' The id ends in xlcolumnitem, the lower-cased form of Name.
            Return "excel.xllocationintable.xlcolumnitem"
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
''' Member constant whose action returns 3; otherwise identical to the other member resolvers in
''' this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDataHeaderResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLocationInTableType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Only the parameter count matters here; scope and context are ignored.
            If accessor.Has0Params Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' The fixed value 3 is built through IntegerType.Result, matching the integer type
            ' declared by ResultTypeIds.
            Dim result1 = IntegerType.Result(3)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' Constant attribute, as with every member resolver in this file.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDataHeader"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLocationInTableType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            ' Child id under the excel.xllocationintable prefix that XlLocationInTableResolver
            ' uses as its own Id.
            Return "excel.xllocationintable.xldataheader"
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
''' Member constant whose action returns 7.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDataItemResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLocationInTableType.Id, IntegerType.Id)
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

            ' Returns 7 regardless of subject, scope or context.
            Dim result1 = IntegerType.Result(7)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' The only action registered, so there is no form of access that takes arguments.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDataItem"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLocationInTableType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-cased member name appended to the parent id.
            Return "excel.xllocationintable.xldataitem"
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
''' Entry point of this enumeration. Its subject is the general Excel type, and its result is the
''' XlLocationInTable type that the nine member resolvers take as their subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlLocationInTableResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Unlike the member actions, this action carries no value; it only produces a typed, empty
    ''' Result.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelType.Id and result ExcelXlLocationInTableType.Id. This is the reverse
            ' of the member actions, whose subject is this result type.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLocationInTableType.Id)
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

            ' Each call builds its own Result, so no two accesses receive the same object from
            ' this method.
            Dim result1 = New Result()

            ' Only TypeId is set, and the Result holds no payload. This id equals the
            ' SubjectTypeIds of the nine member resolvers in this file.
            result1.TypeId = ExcelXlLocationInTableType.Id

            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        ' Passes None rather than Constant; this is the only attribute difference from the member
        ' actions.
        Dim action1 = New action_noparam(ResolverActionAttributes.None)

        _actions.Add(action1)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlLocationInTable"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlLocationInTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Parent id. Each member id extends it with a dot and the lower-cased member name.
            Return "excel.xllocationintable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Its own image key, whereas the member constants use constant.
            Return "xllocationintable"
        End Get
    End Property

End Class


''' <summary>
''' Member constant whose action returns 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPageHeaderResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLocationInTableType.Id, IntegerType.Id)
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

            ' Returns 2. The same integer also comes from xlPartResolver and
            ' xlLookForFormulasResolver in the other files, so values are distinct only within one
            ' enumeration. Within this one, all nine differ.
            Dim result1 = IntegerType.Result(2)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' Constant attribute, matching the other members.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPageHeader"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLocationInTableType.Id
        End Get
    End Property



    ''' <summary>
    ''' Follows the excel.xllocationintable child-id pattern.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xllocationintable.xlpageheader"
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
''' Member constant whose action returns 6.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPageItemResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLocationInTableType.Id, IntegerType.Id)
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

            ' Fixed value 6, independent of the subject.
            Dim result1 = IntegerType.Result(6)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' One action only, so any access with arguments goes unhandled here.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPageItem"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLocationInTableType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xllocationintable.xlpageitem"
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
''' Member constant whose action returns a negative integer.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRowHeaderResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLocationInTableType.Id, IntegerType.Id)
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

            ' Returns -4153. Together with xlColumnHeader's -4110, these are the only negative
            ' values in this enumeration.
            Dim result1 = IntegerType.Result(-4153)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' Constant attribute, as for every member resolver.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlRowHeader"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLocationInTableType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xllocationintable.xlrowheader"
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
''' Member constant whose action returns 4.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRowItemResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLocationInTableType.Id, IntegerType.Id)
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

            ' Fixed value 4, read from nothing but this literal.
            Dim result1 = IntegerType.Result(4)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlRowItem"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLocationInTableType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the excel.xllocationintable child-id pattern.
            Return "excel.xllocationintable.xlrowitem"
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
''' Member constant whose action returns 8.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTableBodyResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLocationInTableType.Id, IntegerType.Id)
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

            ' Returns 8, the largest positive value among this enumeration's members.
            Dim result1 = IntegerType.Result(8)
            accessor.result = result1
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()


        ' The one constant action of the last member resolver in this file.
        Dim action1 = New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTableBody"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLocationInTableType.Id
        End Get
    End Property



    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-cased member name appended to the parent id.
            Return "excel.xllocationintable.xltablebody"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses the shared constant image key, like the other eight members.
            Return "constant"
        End Get
    End Property

End Class
