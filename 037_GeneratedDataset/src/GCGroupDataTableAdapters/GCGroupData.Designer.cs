namespace GeneratedDataset.GCGroupDataTableAdapters {
    public class GCGroupData {
    }
}
