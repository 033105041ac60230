Namespace RAT4
''' <summary>
''' Data kept with each event timer, keyed by the timer key that a Timer Tick event receives as its
''' content. Each entry holds "dataobject", a Dictionary(Of String, Object) that may carry the
''' timer's player under "PLAYER" (see ASEvents.OnTimerTick).
''' </summary>
Module globalTimers
	Friend timerData As New Dictionary(Of String, Dictionary(Of String, Object))
End Module
End Namespace
