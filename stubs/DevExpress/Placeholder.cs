// Stand-in for DevExpress (not served here): filled in by its own issue.
namespace DevExpress { }
