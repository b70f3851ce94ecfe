namespace CallaNia.EspritZaldaNoAddIns.AutoPark {
    /// <summary>
    /// Data that belongs to one machine tool model: it is read together with its
    /// MachineToolModelData and linked to it, and takes the model's settings (e.g. its decimal
    /// places) from there.
    /// </summary>
    public interface IMachineToolModelData {
    }
}
