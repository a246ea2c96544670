/*
 * Connects device replies to tree nodes. Add registers each node under the reply prefix of its
 * command, and OnBulkHandle writes a reply's arguments into every node registered for it. Each
 * node's ArgumentType decides which part of the arguments that node receives.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using LidorSystems.IntegralUI.Lists;

    public class TreeCommandListener : CommandListener
    {
        public virtual void Add(TreeNode node)
        {
            // A null node, a node with no NodeConfig tag and a node with a blank command are all
            // skipped silently, so they never receive replies.
            if (node == null)
                return;

            NodeConfig config = node.Tag as NodeConfig;
            if (config == null || config.Command == null || string.IsNullOrEmpty(config.Command.CommandText))
                return;

            // The key is the reply prefix, e.g. "ABC=" for command "ABC", matching the reply to
            // the get command.
            string command = config.Command.CommandResponse.ToUpper();

            base.Add(command, node);
        }

        public override bool OnBulkHandle(string parsedCommand, string arguments, HandlerCollection handlers, bool setChanged = false)
        {
            var itemUpdate = false;
            // An empty or null argument string updates no node and returns false.
            if (!string.IsNullOrEmpty(arguments))
            {
                var cargs = TreeHelper.SplitIntegerArgs(arguments, ":");
                foreach (TreeNode node in handlers)
                {
                    var config = node.Tag as NodeConfig;
                    if (config == null || config.Command == null || string.IsNullOrEmpty(config.Command.CommandText))
                        continue;

                    switch (config.Command.ArgumentType)
                    {
                        case DeviceCommandArgumentsType.String:
                            TreeHelper.SetNodeText(node, arguments, setChanged);
                            itemUpdate = true;
                            break;

                        case DeviceCommandArgumentsType.IntegerValue:
                            if (cargs.Count > 0)
                            {
                                TreeHelper.SetNodeValue(node, cargs[0], setChanged);
                                itemUpdate = true;
                            }
                            break;

                        case DeviceCommandArgumentsType.IntegerList:
                            // ValueIndex is one-based: if the split of "10:20:30" yields 10, 20
                            // and 30 and ValueIndex is 2, the node gets 20. An index of 0, or one
                            // past the last value, leaves the node unchanged.
                            if (config.Command.ValueIndex > 0 && cargs.Count >= config.Command.ValueIndex)
                            {
                                TreeHelper.SetNodeValue(node, cargs[config.Command.ValueIndex - 1], setChanged);
                                itemUpdate = true;
                            }
                            break;

                        // Bit-based argument types are accepted but leave the node unchanged and
                        // do not count as an update.
                        case DeviceCommandArgumentsType.BitValue:
                            break;

                        case DeviceCommandArgumentsType.BitList:
                            break;
                    }
                }
            }
            return itemUpdate;
        }
    }
}
