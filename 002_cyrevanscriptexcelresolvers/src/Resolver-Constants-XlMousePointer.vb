Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for the xlDefault pointer constant.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDefaultResolver
    '
    ' Reference: Excel XlMousePointer xlDefault Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one Queriable action; each pointer constant in this file is set up the same
    ''' way.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    ''' <summary>
    ''' The Id below is this Name lowercased under excel.xlmousepointer.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDefault"
        End Get
    End Property


    ''' <summary>
    ''' Integer result, matching the IntegerType.Id passed last in action_noparam.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    ''' <summary>
    ''' Subject is ExcelXlMousePointerType, the result type of XlMousePointerResolver, so xlDefault
    ''' is reached through that group.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMousePointerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Built as the group Id excel.xlmousepointer plus a dot and the lowercased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmousepointer.xldefault"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so both properties give one string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Same image key as xlIBeam, xlNorthwestArrow and xlWait.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject then result id: the pointer group type maps to an integer.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlMousePointerType.Id, IntegerType.Id)
        End Sub


        ''' <summary>
        ''' Has0Params is the only test; scope and context never affect whether this action applies.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' -4143 is the only negative value in this group; the others are 1, 2 and 3. A
            ' script that passes it to Excel needs this exact number.
            Dim result As Result = IntegerType.Result(-4143)

            ' The result is stored before resolved is set; the returned object is
            ' accessor.result.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Resolver for xlIBeam.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlIBeamResolver
    '
    ' Reference: Excel XlMousePointer xlIBeam Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same single Queriable action as xlDefault.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlIBeam"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares its subject type with xlDefault, xlNorthwestArrow and xlWait, which is how
            ' the four are grouped.
            Return ExcelXlMousePointerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercase of xlIBeam under the group prefix; keep it in step with Name.
            Return "excel.xlmousepointer.xlibeam"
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
            ' Same constructor arguments as the xlDefault action; only the outer class differs.
            MyBase.New("noparam", attributes, ExcelXlMousePointerType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Ignores every argument except accessor, which receives the result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 3, the highest of the positive pointer values.
            Dim result As Result = IntegerType.Result(3)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Resolver for the XlMousePointer group. Its subject is ExcelType and its result is
''' ExcelXlMousePointerType, the subject type of the four pointer constants in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlMousePointerResolver
    '
    ' Reference: Excel Application XlMousePointer Enumeration (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Override of the base metadata hook; registers the group's single action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' None rather than Queriable, matching the other group resolvers.
        Dim action_get As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_get)
    End Sub


    ''' <summary>
    ''' Name of the group; Id below is its lowercased form under the excel prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlMousePointer"
        End Get
    End Property


    ''' <summary>
    ''' This is the same id that xlDefault, xlIBeam, xlNorthwestArrow and xlWait return from
    ''' SubjectTypeIds; that match is what links the group to its constants.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlMousePointerType.Id
        End Get
    End Property


    ''' <summary>
    ''' Subject is ExcelType, so the group hangs off the top-level Excel type while the constants
    ''' hang off the group.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Prefix of every pointer constant Id in this file: for example excel.xlmousepointer plus
    ''' .xlwait gives xlWait's id.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmousepointer"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The group has its own image key; the constants use "constant".
            Return "xlmousepointer"
        End Get
    End Property


    ''' <summary>
    ''' The group's own action, separate from the constant actions despite sharing the name
    ''' action_noparam.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids are ExcelType then ExcelXlMousePointerType, one step higher
            ' than in the constant actions, which pass ExcelXlMousePointerType then IntegerType.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlMousePointerType.Id)
        End Sub

        ''' <summary>
        ''' Like the constants, the group resolves only without arguments; a call with arguments is
        ''' declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Example path: this action yields a Result typed ExcelXlMousePointerType.Id; xlWait takes
        ''' that id as its subject and, with no arguments, yields IntegerType.Result(2).
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A Result with a TypeId only and no value. It lets a script move on to a pointer
            ' constant and is not itself a number.
            Dim result As New Result()
            ' The TypeId is the only content of this Result; without it the value would not carry
            ' the id that the pointer constants declare as their subject.
            result.TypeId = ExcelXlMousePointerType.Id

            ' Stored on the accessor before resolved is flagged, in the same order as the constant
            ' actions.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Resolver for xlNorthwestArrow.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlNorthwestArrowResolver
    '
    ' Reference: Excel XlMousePointer xlNorthwestArrow Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One Queriable action, as for the other pointer constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNorthwestArrow"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the pointer group type, so scripts reach xlNorthwestArrow through
            ' XlMousePointer.
            Return ExcelXlMousePointerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name under the excel.xlmousepointer prefix.
            Return "excel.xlmousepointer.xlnorthwestarrow"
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
            ' Passes the same subject and result ids that SubjectTypeIds and ResultTypeIds return.
            MyBase.New("noparam", attributes, ExcelXlMousePointerType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Declines every call that carries arguments.
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Sets the result and resolved flag on the accessor and returns the result; the other
        ''' three arguments are unused.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 1, shared with xlCentimeters and xlPrimaryButton; only the subject type keeps
            ' them apart.
            Dim result As Result = IntegerType.Result(1)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Resolver for xlWait.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlWaitResolver
    '
    ' Reference: Excel XlMousePointer xlWait Constant (Excel)
    ' Microsoft Excel
    '
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One Queriable action, the pattern every constant here follows.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_get As New action_noparam(ResolverActionAttributes.Queriable)
        _actions.Add(action_get)
    End Sub


    ''' <summary>
    ''' The Id below is this string lowercased under the group prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlWait"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Pointer group type as subject, like the other three constants in this file.
            Return ExcelXlMousePointerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id follows the same prefix rule as the group: excel.xlmousepointer plus the
            ' lowercased Name.
            Return "excel.xlmousepointer.xlwait"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Image key shared by every constant resolver in this file.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlMousePointerType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only the zero-argument form; Has0Params is the whole test.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Result depends on nothing passed in; every call stores the same integer on the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 2, between xlNorthwestArrow and xlIBeam.
            Dim result As Result = IntegerType.Result(2)

            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
