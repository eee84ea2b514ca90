' A blank placeholder for a string that the code keeps hidden: it holds no bytes and is decoded by nothing.
Namespace o1B0
Friend Class Zy31AeEj
    Friend Shared ReadOnly bayrinohtes As Byte() = New Byte() {}
End Class
End Namespace
