' A single MEF-exported resolver maps a parameterless access to the xlLast7Days member of
' ExcelXlTimePeriodsType to the integer 2. Its one action_noparam, added in InitializeMetadata,
' accepts only accessors without parameters. In Execute, it stores Common.IntegerType.Result(2) in
' accessor.result, sets accessor.resolved and returns it.
Option Strict Off
Option Explicit On

Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


#Region "resolvers"

''' <summary>
''' xlLast7Days
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLast7DaysResolver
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
    ''' Id is "excel.xltimeperiods" plus the lowercased Name, the same pattern as the tick label and
    ''' tick mark members.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xltimeperiods.xllast7days"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLast7Days"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Subject is ExcelXlTimePeriodsType.Id, so this member applies to values of that type
            ' rather than directly to an ExcelType value.
            Return ExcelXlTimePeriodsType.Id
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
    ''' xlLast7Days
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed here match SubjectTypeIds and ResultTypeIds above;
            ' keep them in step.
            MyBase.New("noparam", attributes, ExcelXlTimePeriodsType.Id, Common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                   ByVal scope As Scope,
                                   ByVal context As ElementContext,
                                   ByVal accessor As ElementAccessor) As Boolean

            ' Any accessor with parameters is declined.
            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(2)
            accessor.result = resultValue
            ' resolved is set only after the integer is stored, so the returned object and
            ' accessor.result are the same Result.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

#End Region
