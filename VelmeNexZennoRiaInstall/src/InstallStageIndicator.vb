''' <summary>
''' Ordinary values numbered from 0 naming install phases; unlike InstallStage, they are not flags
''' to combine.
''' </summary>
Public Enum InstallStageIndicator
  ZennoRiaMetaData
  SampleMetaData
  ZennoRiaDataDeploy
  SampleDataDeploy
  Completed
End Enum
