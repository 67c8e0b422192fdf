// Stand-in for FastReport (not served here): filled in by its own issue.
namespace FastReport { }
