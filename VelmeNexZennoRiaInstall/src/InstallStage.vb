''' <summary>
''' Bit flags for install steps, combined with Or to request several steps at once.
''' </summary>
<Flags(), Serializable()> _
Public Enum InstallStage
  None = 0
  InstallTemplates = 1
  RemoveTemplates = 2
  InstallDatabases = 4
  InstallSampleDatabases = 8
  DeployData = 16
  DeploySampleData = 32
  ''' <summary>
  ''' Equals 61, every step except RemoveTemplates.
  ''' </summary>
  CompleteInstallWithSamples = 1 Or 4 Or 8 Or 16 Or 32
  CompleteInstallNoSamples = 1 Or 4 Or 16
End Enum
