' Reads and assigns MaxDrillthroughRecords on an OLE DB connection object, with the value exposed
' to scripts as an Integer. The exported resolver registers one action. CanHandle accepts only
' when the previous element resolved to ExcelOLEDBConnectionType. Execute writes when
' accessor.isSettingValue is set and otherwise reads. A write leaves the connection as the
' element's result, and a read wraps the property in an IntegerType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MaxDrillthroughRecordsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act1 = New action_oledbconnection_maxdrillthroughrecords(ResolverActionAttributes.None)
        Me._actions.Add(act1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MaxDrillthroughRecords"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelOLEDBConnectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.maxdrillthroughrecords"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MaxDrillthroughRecordsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "maxdrillthroughrecords"
        End Get
    End Property

    Public Class action_oledbconnection_maxdrillthroughrecords
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is registered under the key oledbconnection, mapping the connection type
            ' id to the Integer type id.
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The integer is turned into text by CStr before ScriptUtils.UndoubleQuotes sees
                ' it, so 1000 becomes "1000". Whatever UndoubleQuotes returns is handed to the
                ' late-bound setter, and the run-time binder handles any conversion.
                Dim z = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim x = accessor.prev.result.Obj
                x.MaxDrillthroughRecords = z
                ' Returning the connection as the result lets the chain continue on the same
                ' subject after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x = accessor.prev.result.Obj
                Dim y = x.MaxDrillthroughRecords
                ' A read wraps the property's current value without any conversion step on this
                ' side.
                accessor.result = IntegerType.Result(y)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
