' Stand-in for SAPI 5 (SpeechLib), missing here: speaker standard output, microphone standard input

Namespace Global.SpeechLib

    Public Enum SpeechVoiceSpeakFlags
        SVSFDefault = 0
        SVSFlagsAsync = 1
        SVSFPurgeBeforeSpeak = 2
        SVSFIsXML = 8
    End Enum

    Public Enum SpeechStreamFileMode
        SSFMCreateForWrite = 3
    End Enum

    Public Enum SpeechRuleAttributes
        SRATopLevel = 1
        SRADynamic = 32
    End Enum

    Public Enum SpeechRuleState
        SGDSActive = 1
    End Enum

    Public Class ISpeechObjectToken
        Friend description As String

        Public Function GetDescription() As String
            Return description
        End Function
    End Class

    Public Class SpVoiceClass
        Private pending As New List(Of Timer)

        Public Event EndStream(StreamNumber As Integer, StreamPosition As Object)
        Public Volume As Integer = 100
        Public Rate As Integer
        ''' <summary>
        ''' GetVoices always gives the same three names, unlike SAPI, which lists the voices
        ''' installed on the machine.
        ''' </summary>
        Public Voice As ISpeechObjectToken = GetVoices()(0)
        Public AudioOutputStream As SpFileStreamClass

        Public Function GetVoices() As List(Of ISpeechObjectToken)
            Return {"Anna", "Ben", "Clara"}.Select(Function(d) New ISpeechObjectToken With {.description = d}).ToList()
        End Function

        ' Asynchronous speech ends 100 ms a word later
        Public Sub Speak(Text As String, Flags As SpeechVoiceSpeakFlags)
            If (Flags And SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak) <> 0 AndAlso pending.Count > 0 Then
                Console.WriteLine("(silence)")
                pending.ForEach(Sub(p) p.Dispose())
                pending.Clear()
            End If
            If Text = "" Then Return
            Dim line As String = $"{Voice.GetDescription()}, volume {Volume}, rate {Rate}: {Text}"
            ' The SVSFIsXML flag is ignored and any markup is written out verbatim, whereas SAPI
            ' would interpret it.
            If AudioOutputStream Is Nothing Then Console.WriteLine(line) Else AudioOutputStream.writer.WriteLine(line)
            If (Flags And SpeechVoiceSpeakFlags.SVSFlagsAsync) = 0 Then Return
            Dim t As New Timer With {.Interval = 100 * Text.Split(" "c).Length, .Enabled = True}
            AddHandler t.Tick, AddressOf Ended
            pending.Add(t)
        End Sub

        Private Sub Ended(t As Object, e As EventArgs)
            pending.Remove(t)
            t.Dispose()
            RaiseEvent EndStream(0, 0)
        End Sub

        ''' <summary>
        ''' This only prints a line, whereas SAPI opens the engine's own dialog.
        ''' </summary>
        Public Sub DisplayUI(hWndParent As Integer, Title As String, TypeOfUI As String)
            Console.WriteLine("DisplayUI {0}: {1}", TypeOfUI, Title)
        End Sub
    End Class

    Public Class SpFileStreamClass
        Friend writer As IO.StreamWriter

        Public Sub Open(FileName As String, FileMode As SpeechStreamFileMode)
            writer = New IO.StreamWriter(FileName)
        End Sub

        Public Sub Close()
            writer.Close()
        End Sub
    End Class

    ' Raises Recognition on the UI thread for the lines an active rule accepts
    Public Class SpSharedRecoContext
        Private grammar As ISpeechRecoGrammar
        Private ui As Threading.SynchronizationContext = Threading.SynchronizationContext.Current

        Public Event Recognition(StreamNumber As Integer, StreamPosition As Object, RecognitionType As Integer, Result As ISpeechRecoResult)

        Public Sub New()
            Call New Threading.Thread(AddressOf Listen) With {.IsBackground = True}.Start()
        End Sub

        Private Sub Listen()
            Dim line As String = Console.In.ReadLine()
            Do Until line Is Nothing
                ui.Post(AddressOf Hear, line.Trim())
                line = Console.In.ReadLine()
            Loop
        End Sub

        Private Sub Hear(line As Object)
            If grammar.Rules.Values.Any(Function(r) r.active AndAlso r.InitialState.Phrases().Contains(line, StringComparer.OrdinalIgnoreCase)) Then
                RaiseEvent Recognition(0, 0, 0, New ISpeechRecoResult With {.PhraseInfo = New ISpeechPhraseInfo With {.text = line}})
            End If
        End Sub

        Public Function CreateGrammar(GrammarId As Object) As ISpeechRecoGrammar
            grammar = New ISpeechRecoGrammar
            Return grammar
        End Function
    End Class

    Public Class ISpeechRecoResult
        Public PhraseInfo As ISpeechPhraseInfo
    End Class

    Public Class ISpeechPhraseInfo
        Friend text As String

        Public Function GetText() As String
            Return text
        End Function
    End Class

    Public Class ISpeechRecoGrammar
        Public Rules As New ISpeechGrammarRules

        Public Sub CmdSetRuleState(Name As String, State As SpeechRuleState)
            ' State is ignored and the rule always becomes active, unlike SAPI, where SGDSInactive
            ' turns the rule off.
            Rules(Name).active = True
        End Sub
    End Class

    Public Class ISpeechGrammarRules
        Inherits Dictionary(Of String, ISpeechGrammarRule)

        Public Overloads Function Add(RuleName As String, Attributes As SpeechRuleAttributes, RuleId As Integer) As ISpeechGrammarRule
            Item(RuleName) = New ISpeechGrammarRule
            Return Item(RuleName)
        End Function

        ''' <summary>
        ''' This does nothing here, whereas SAPI applies rule edits only on Commit; this stub reads
        ''' the rules live as each line arrives.
        ''' </summary>
        Public Sub Commit()
        End Sub
    End Class

    Public Class ISpeechGrammarRule
        Public InitialState As New ISpeechGrammarRuleState
        Friend active As Boolean

        Public Function AddState() As ISpeechGrammarRuleState
            Return New ISpeechGrammarRuleState
        End Function
    End Class

    ' Arcs on words or a rule, to a state or (Nothing) the rule's end
    Public Class ISpeechGrammarRuleState
        Private arcs As New List(Of Object())

        Public Sub AddWordTransition(DestState As ISpeechGrammarRuleState, Words As String)
            arcs.Add({Words, DestState})
        End Sub

        Public Sub AddRuleTransition(DestinationState As ISpeechGrammarRuleState, Rule As ISpeechGrammarRule)
            arcs.Add({Rule, DestinationState})
        End Sub

        Friend Function Phrases() As List(Of String)
            Dim found As New List(Of String)
            For Each arc In arcs
                For Each head In If(TypeOf arc(0) Is String, {arc(0)}, CType(arc(0), ISpeechGrammarRule).InitialState.Phrases())
                    For Each tail In If(arc(1) Is Nothing, {""}, CType(arc(1), ISpeechGrammarRuleState).Phrases())
                        found.Add(Trim(head & " " & tail))
                    Next
                Next
            Next
            Return found
        End Function
    End Class

End Namespace
