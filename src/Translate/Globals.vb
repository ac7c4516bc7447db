' Holds shared references for the add-in: two write-once properties, TranslitGT and Factory, and a
' ribbon collection that is built lazily from the factory, so Factory must be assigned before
' Ribbons is first read.
Option Strict On
Option Explicit On

Namespace Translate
    <System.Diagnostics.DebuggerNonUserCode(), _
     System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Friend NotInheritable Class Globals

        Private Shared _TranslitGT As TranslitGT
        Private Shared _factory As Microsoft.Office.Tools.Word.ApplicationFactory
        Private Shared _ThisRibbonCollection As ThisRibbonCollection

        ''' <summary>
        ''' The private constructor stops instances from being created, so all access goes through
        ''' the shared members.
        ''' </summary>
        Private Sub New()
        End Sub

        Friend Shared Property TranslitGT() As TranslitGT
            Get
                Return _TranslitGT
            End Get
            Set(ByVal value As TranslitGT)
                ' The assignment succeeds only while the field is still Nothing, and a second
                ' assignment throws. Assigning Nothing first leaves the field open to a later
                ' assignment.
                If _TranslitGT Is Nothing Then
                    _TranslitGT = value
                Else
                    Throw New System.NotSupportedException()
                End If
            End Set
        End Property

        Friend Shared Property Factory() As Microsoft.Office.Tools.Word.ApplicationFactory
            Get
                Return _factory
            End Get
            Set(ByVal value As Microsoft.Office.Tools.Word.ApplicationFactory)
                ' This follows the same write-once rule as TranslitGT.
                If _factory Is Nothing Then
                    _factory = value
                Else
                    Throw New System.NotSupportedException()
                End If
            End Set
        End Property

        Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
            Get
                If _ThisRibbonCollection Is Nothing Then
                    ' The collection is created on first read and cached after that. If Factory is
                    ' still Nothing here, this call throws a NullReferenceException.
                    _ThisRibbonCollection = New ThisRibbonCollection(Globals.Factory.GetRibbonFactory())
                End If
                Return _ThisRibbonCollection
            End Get
        End Property

    End Class
End Namespace
