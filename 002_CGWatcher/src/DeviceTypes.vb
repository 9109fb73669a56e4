''' <summary>
''' Device kinds; Unknown is -1, so FPGADevice takes 0 and CPUDevice 3.
''' </summary>
Friend Enum DeviceTypes
    Unknown = -1
    FPGADevice
    ASICDevice
    GPUDevice
    CPUDevice
End Enum
