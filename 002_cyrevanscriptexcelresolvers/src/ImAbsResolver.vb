' Exposes the ImAbs worksheet function to scripts when the previous step yields a
' worksheet-function object. The resolver is exported through MEF as an IElementResolver and
' declares a string result. InitializeMetadata registers one action with a single Arg1 parameter.
' At run time the action parses the accessor's first parameter, calls ImAbs with it on the
' worksheet-function object, and stores the returned value converted to text.
Option Explicit On

Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Represents the IMABS member of the Excel.WorksheetFunction object.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ImAbsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same text as the method that Execute calls on the worksheet-function object.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ImAbs"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' The declared result is a string, and Execute converts the call's return value to match.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.imabs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ImAbsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "imabs"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        '' //////////////////////////////////////////////////////////////////
        ''
        '' Initialize common Actions
        ''
        '' //////////////////////////////////////////////////////////////////
        Dim a1 As New action_worksheetfunction_imabs(0)
        ' Arg1 is declared with ObjectType.Id and False as its third argument. It is the only
        ' parameter declared, and Execute forwards only the first parameter.
        Dim a1p1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a1.Add(a1p1)
        _actions.Add(a1)
    End Sub

    Public Class action_worksheetfunction_imabs
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The category text and ids passed here agree with the subject and result types
            ' reported by the outer class.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous step's result type id is compared; the other arguments are not
            ' used.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute has no branch for setting a value. The function is called whenever Execute
            ' runs.
            With accessor.prev.result.Obj
                ' The raw first parameter is converted by ParseAccessorParam before it is passed
                ' to ImAbs.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim retVal = .ImAbs(param1)
                ' CStr turns whatever ImAbs returns into text, which is wrapped as a string
                ' result. The worksheet-function object is replaced as the chain's result.
                accessor.result = StringType.Result(CStr(retVal))
                accessor.resolved = True
            End With
            ' Returns the string result just stored on the accessor.
            Return accessor.result
        End Function

    End Class

End Class
