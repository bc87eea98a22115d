' Five MEF-exported resolvers cover the XlTickMark enumeration and its four members Cross, Inside,
' None and Outside. XlTickMarkResolver takes an ExcelType subject and returns a Result whose
' TypeId is ExcelXlTickMarkType.Id. Each member resolver names that id as its subject and returns
' a literal integer through Common.IntegerType.Result. The order of use is therefore enumeration
' first, then member. Every resolver puts one nested action_noparam into _actions from
' InitializeMetadata. That action accepts only a parameterless accessor and, in Execute, writes
' the Result to accessor.result, sets accessor.resolved and returns it.
Option Strict Off
Option Explicit On

Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


#Region "resolvers"

''' <summary>
''' xlTickMarkCross
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickMarkCrossResolver
    : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Public parameterless constructor, the form MEF uses to create this export; the action is
    ''' added later, in InitializeMetadata.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Delegates to the shared Id, so instance and type report one id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Enumeration id "excel.xltickmark", a dot, and Name in lower case.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xltickmark.xltickmarkcross"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickMarkCross"
        End Get
    End Property


    ''' <summary>
    ''' Subject is the result type of XlTickMarkResolver, so this member applies to what that
    ''' resolver returns, not to an ExcelType value directly.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTickMarkType.Id
        End Get
    End Property


    ''' <summary>
    ''' Integer result under the common integer type id, the same id handed to the action's base
    ''' constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shared "constant" key of all four member resolvers here.
            Return "constant"
        End Get
    End Property


    Protected Overrides Sub InitializeMetadata()
        ' CanHaveValue, as on every member action in this file; the enumeration action uses None.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CanHaveValue)
        Me._actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' xlTickMarkCross
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "noparam" plus the same subject and result ids the resolver reports; the
            ' resolver's properties and this call need to stay in step.
            MyBase.New("noparam", attributes, ExcelXlTickMarkType.Id, Common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                   ByVal scope As Scope,
                                   ByVal context As ElementContext,
                                   ByVal accessor As ElementAccessor) As Boolean

            ' Accepts an accessor only when Has0Params is True; any parameter makes the method
            ' fall through to False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        ''' <summary>
        ''' Traced: a parameterless accessor passes CanHandle, and this method produces
        ''' Common.IntegerType.Result(4). xlTickLabelPositionNextToAxisResolver yields the same
        ''' integer under a different subject type.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(4)
            ' The result is placed before the resolved flag is raised, so within this method the
            ' flag never precedes the value.
            accessor.result = resultValue
            accessor.resolved = True
            ' Returns the stored object, so the caller and the accessor hold the same Result.
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' xlTickMarkInside
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickMarkInsideResolver
    : Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Ends in "xltickmarkinside", which is Name lowercased.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xltickmark.xltickmarkinside"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickMarkInside"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same subject type as the other tick mark members.
            Return ExcelXlTickMarkType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CanHaveValue)
        Me._actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' xlTickMarkInside
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and result pair as this resolver's properties report.
            MyBase.New("noparam", attributes, ExcelXlTickMarkType.Id, Common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                   ByVal scope As Scope,
                                   ByVal context As ElementContext,
                                   ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        ''' <summary>
        ''' Returns Common.IntegerType.Result(2) for a parameterless access; Execute itself does not
        ''' re-check the parameter count.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(2)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' xlTickMarkNone
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickMarkNoneResolver
    : Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Ends in "xltickmarknone", the lowercased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xltickmark.xltickmarknone"
        End Get
    End Property

    ''' <summary>
    ''' Name and the last segment of Id differ only in letter case.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickMarkNone"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTickMarkType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CanHaveValue)
        Me._actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' xlTickMarkNone
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTickMarkType.Id, Common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                   ByVal scope As Scope,
                                   ByVal context As ElementContext,
                                   ByVal accessor As ElementAccessor) As Boolean

            ' The same zero-parameter test as in every action in this file.
            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        ''' <summary>
        ''' Yields Common.IntegerType.Result(-4142), the single negative constant among the tick
        ''' mark members, and equal to the integer xlTickLabelPositionNoneResolver returns.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(-4142)
            accessor.result = resultValue
            ' Raised only after accessor.result holds the integer, as in the sibling actions.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' xlTickMarkOutside
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickMarkOutsideResolver
    : Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xltickmark.xltickmarkoutside"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickMarkOutside"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTickMarkType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Protected Overrides Sub InitializeMetadata()
        ' One CanHaveValue action, as on the other three members.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CanHaveValue)
        Me._actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' xlTickMarkOutside
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTickMarkType.Id, Common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                   ByVal scope As Scope,
                                   ByVal context As ElementContext,
                                   ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        ''' <summary>
        ''' Yields Common.IntegerType.Result(3). With Cross at 4 and Inside at 2, the literal is the
        ''' only code difference between these member actions.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(3)
            ' Stored before resolved is set, then returned as the same object.
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class


''' <summary>
''' XlTickMark
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlTickMarkResolver
    : Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Forwards to the shared Id, like the member resolvers, so both ways of reading it agree.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Prefix of every member id in this file; with ".xltickmarkoutside" appended it becomes the
    ''' Outside resolver's id.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xltickmark"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlTickMark"
        End Get
    End Property


    ''' <summary>
    ''' ExcelType subject, so this is the step before any tick mark member.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property


    ''' <summary>
    ''' Matches the SubjectTypeIds of all four member resolvers; the two must change together.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTickMarkType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses its own lowercased name as key rather than "constant".
            Return "xltickmark"
        End Get
    End Property


    ''' <summary>xlTickMark</summary>
    Protected Overrides Sub InitializeMetadata()
        ' None instead of CanHaveValue; the Result from Execute gets a type id but no value.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a_noparam)
    End Sub


    ''' <summary>
    ''' Enumeration-step action; its output only names ExcelXlTickMarkType for the member resolvers.
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction

        'xlTickMark
        ''' <summary>xlTickMark</summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same ExcelType to ExcelXlTickMarkType pair the enclosing resolver declares.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlTickMarkType.Id)

        End Sub


        'xlTickMark
        ''' <summary>xlTickMark</summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Boolean

            ' Same zero-parameter rule as in the member actions.
            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        'xlTickMark
        ''' <summary>xlTickMark</summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                       ByVal scope As Scope,
                                       ByVal context As ElementContext,
                                       ByVal accessor As ElementAccessor) As Object

            ' A new Result on each call; only TypeId is then assigned.
            Dim resultValue As Result = New Result()
            resultValue.TypeId = ExcelXlTickMarkType.Id
            ' Stored before resolved is set, then returned as the same object.
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class 'action_noparam
End Class 'XlTickMarkResolver

#End Region
