''' <summary>The job a WMSUseWorker row belongs to (WMSUseWorker.WKInnerType); WMSUseWorkerRec books workers of a stock check.</summary>
Public Enum eWKInnerType
    eWKInnerTypeCheck = 1
End Enum
